' Declares the shared command-line options: a username and a password that each take a value, a
' batch id that defaults to -1 when omitted, and a NoBoost switch with no value.
Imports Galtarix.Transformation.Shared.CommandLine.Attributes

Namespace Classes
	Public Class CommonCommandLineOptions

		<OptionParameter(ShortName:="U", LongName:="Username", HasValue:=True)>
		Public Property Username As String

		<OptionParameter(ShortName:="P", LongName:="Password", HasValue:=True)>
		Public Property Password As String

		<OptionParameter(ShortName:="B", LongName:="BatchId", HasValue:=True, [Default]:=-1)>
		Public Property BatchId As Integer

		<OptionParameter(LongName:="NoBoost")>
		Public Property NoBoost As Boolean

	End Class
End Namespace
