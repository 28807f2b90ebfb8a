Namespace Classes
	''' <summary>
	''' Both references are fixed at construction, so one handler serves one project and folder
	''' tree.
	''' </summary>
	Public Class FolderFieldInitializeHandler
		Private ReadOnly _cscProject As Cascade.Project.CscProject
		Private ReadOnly _rootXFolder As Cascade.XDoc.CscXFolder

		Sub New(cscProject As Cascade.Project.CscProject, rootXFolder As Cascade.XDoc.CscXFolder)
			_cscProject = cscProject
			_rootXFolder = rootXFolder
		End Sub

		''' <summary>
		''' This file should be added and in dev properties we can add handlers
		''' Need to Compile in TS
		''' This is to avoid doing extra change for TS by updating the code in Cascade 
		''' </summary>
		''' <param name="globalParentFolderIndex"></param>
		''' <param name="globalFolderIndex"></param>
		Public Sub FolderAddedHandler(globalParentFolderIndex As Integer, globalFolderIndex As Integer)
			' The folder is looked up from the root by its global index.
			Dim csxFolder = _rootXFolder.GetFolderByGlobalIndex(globalFolderIndex)

			' This sets up the fields of the added folder and its subfolders from the project
			' definition.
			_cscProject.InitializeFolderFieldsRecursive(csxFolder)
		End Sub
	End Class

End Namespace
