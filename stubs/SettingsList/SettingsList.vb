' Stand-in for the SettingsList property-grid control library, which is not in the repository
' and no registry serves. Only the members QuadaFen calls, written from those callers.
Namespace SettingsList

    Public Class SettingsList
        Inherits PropertyGrid

        Public ReadOnly Property Item As New CustomPropertyCollection
        Public Property ShowCustomProperties As Boolean
        Public Property AutoSizeProperties As Boolean
        Public ReadOnly Property DocCommentDescription As New Label
        Public ReadOnly Property DocCommentTitle As New Label
        Public Property DocCommentImage As Image
        Public ReadOnly Property ToolStrip As New ToolStrip
    End Class

    Public Delegate Function OnClickHandler(sender As Object, e As EventArgs) As Object

    Public Class CustomProperty
        Public Name As String
        Public Value As Object
        Public IsReadOnly As Boolean
        Public Category As String
        Public Description As String
        Public Visible As Boolean
        Public Choices As CustomChoices
        Public OnClick As OnClickHandler
        Public UseFileNameEditor As Boolean
        Public FileNameDialogType As UIFilenameEditor.FileDialogType
        Public FileNameFilter As String
        Public InitialDirectory As String
    End Class

    Public Class CustomPropertyCollection
        Inherits List(Of CustomProperty)

        Public Overloads Function Add(Name As String, Value As Object, IsReadOnly As Boolean, Category As String, Description As String, Visible As Boolean) As Integer
            Add(New CustomProperty With {.Name = Name, .Value = Value, .IsReadOnly = IsReadOnly, .Category = Category, .Description = Description, .Visible = Visible})
            Return Count - 1
        End Function
    End Class

    Public Class CustomChoices
        Inherits List(Of String)
        Public Sub New(Items As String(), IsSorted As Boolean)
            MyBase.New(Items)
            If IsSorted Then Sort()
        End Sub
    End Class

    Public Class UIFilenameEditor
        Public Enum FileDialogType
            Open
            Save
        End Enum
    End Class

End Namespace
