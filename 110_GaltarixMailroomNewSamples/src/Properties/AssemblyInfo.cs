// The VB half of the part (App.vbproj) reads the training documents' fields and the side files' names as the
// one assembly did.
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Galtarix.Mailroom.NewSamples.VB")]
