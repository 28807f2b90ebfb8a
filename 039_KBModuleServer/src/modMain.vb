Imports Galtarix.OEM

''' <summary>
''' The program's start: the window logs in to the capture host on its first activation and polls from then on.
''' </summary>
Module modMain

    ''' <summary>
    ''' The product's OEM object: Nothing until the learning server has loaded it, with its licence, from the program's
    ''' folder (frmMain.AC_Login).
    ''' </summary>
    Friend m_IOEM As IOEM_KBModuleServer

    Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New frmMain)
    End Sub

End Module
