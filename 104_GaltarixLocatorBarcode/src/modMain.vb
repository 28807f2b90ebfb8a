Namespace Galtarix.Locator.Barcode
''' <summary>
''' Declared Friend, so ASSEMBLY_NAME is reachable only inside this assembly.
''' </summary>
Friend Module modMain

#Region " Module-level declarations "

   ''' <summary>
   ''' The name of this assembly.
   ''' </summary>
   Friend Const ASSEMBLY_NAME As String = "Galtarix.Locator.Barcode"

#End Region

End Module
End Namespace
