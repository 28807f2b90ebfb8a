Imports Galtarix.Capture.Mailroom.Common.Classes
Imports Galtarix.Transformation.Shared.CommandLine.Attributes

''' <summary>
''' The server's command line: the modules' common options (-U, -P, -B, -NoBoost) and the batch manager instance
''' (-I 1 or -I 2; 0 when it is omitted).
''' </summary>
Public Class clsCmdLine
    Inherits CommonCommandLineOptions

    <OptionParameter(ShortName:="I", LongName:="Instance", HasValue:=True, [Default]:=0)>
    Public Property Instance As Integer

End Class
