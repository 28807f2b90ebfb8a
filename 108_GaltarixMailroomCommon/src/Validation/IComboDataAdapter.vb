Imports Galtarix.Cascade.Project

Namespace Validation

    ''' <summary>
    ''' This base interface is define the functionality needed for a 
    ''' class that would drive a DataAdapter
    ''' </summary>
    ''' <remarks>
    ''' This interface assumes that a MS DataAdapter will interact
    ''' with a ComboBox.  This base interface will provide ComboBox
    ''' with its DataSource, ValueMember, and DisplayMember
    ''' </remarks>
    Public Interface IComboDataAdapter

        ''' <summary>
        ''' The shown adapters return a DataTable here, or Nothing before the first Fill.
        ''' </summary>
        ReadOnly Property DataSource As Object
        ReadOnly Property ValueMember As String
        ReadOnly Property DisplayMember As String
        ReadOnly Property DictionaryName As String

        Sub Fill()
        ''' <summary>
        ''' The values are kept for later fills; in the shown code only script-filled adapters read
        ''' them.
        ''' </summary>
        Sub Fill(ByVal values As String)

    End Interface

End Namespace
