' Stand-in for the SettingsList property-grid control library, which is not in the repository
' and no registry serves. Only the members QuadaFen calls, written from those callers: a
' PropertyGrid that shows a collection of rows (name, value, category, description, read-only,
' visible) through a type descriptor, with drop-down choices, an open-file editor and a '...'
' editor that calls a delegate.
Imports System.ComponentModel
Imports System.Drawing.Design

Namespace SettingsList

    Public Class SettingsList
        Inherits PropertyGrid

        Public ReadOnly Property Item As New CustomPropertyCollection
        Public Property AutoSizeProperties As Boolean
        Public ReadOnly Property DocCommentDescription As New Label
        Public ReadOnly Property DocCommentTitle As New Label
        Public Property DocCommentImage As Image
        Public ReadOnly Property ToolStrip As New ToolStrip

        Private ShowCustom As Boolean
        ' True shows the rows of Item in the grid; False shows nothing.
        Public Property ShowCustomProperties As Boolean
            Get
                Return ShowCustom
            End Get
            Set(value As Boolean)
                ShowCustom = value
                Refresh()
            End Set
        End Property

        ' Re-reads Item, so rows added, removed or hidden since are shown as they are now.
        Public Overrides Sub Refresh()
            SelectedObject = If(ShowCustom, New CustomPropertyBag(Item), Nothing)
            MyBase.Refresh()
        End Sub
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

    ' The object the grid is given: its properties are the visible rows.
    Friend Class CustomPropertyBag
        Inherits CustomTypeDescriptor
        Private ReadOnly Rows As CustomPropertyCollection

        Public Sub New(Rows As CustomPropertyCollection)
            Me.Rows = Rows
        End Sub

        Public Overrides Function GetProperties() As PropertyDescriptorCollection
            Dim List As New List(Of PropertyDescriptor)
            For Each Row In Rows
                If Row.Visible Then List.Add(New CustomPropertyDescriptor(Row))
            Next
            Return New PropertyDescriptorCollection(List.ToArray())
        End Function

        Public Overrides Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection
            Return GetProperties()
        End Function

        Public Overrides Function GetPropertyOwner(pd As PropertyDescriptor) As Object
            Return Me
        End Function
    End Class

    Friend Class CustomPropertyDescriptor
        Inherits PropertyDescriptor
        Public ReadOnly Row As CustomProperty

        Public Sub New(Row As CustomProperty)
            MyBase.New(Row.Name, {New CategoryAttribute(Row.Category), New DescriptionAttribute(Row.Description)})
            Me.Row = Row
        End Sub

        Public Overrides ReadOnly Property PropertyType As Type
            Get
                If Row.Choices IsNot Nothing Or Row.Value Is Nothing Then Return GetType(String)
                Return Row.Value.GetType()
            End Get
        End Property

        Public Overrides ReadOnly Property Converter As TypeConverter
            Get
                If Row.Choices IsNot Nothing Then Return New ChoicesConverter(Row.Choices)
                Return MyBase.Converter
            End Get
        End Property

        Public Overrides Function GetEditor(editorBaseType As Type) As Object
            If Row.UseFileNameEditor Then Return New UIFilenameEditor
            If Row.OnClick IsNot Nothing Then Return New OnClickEditor
            Return MyBase.GetEditor(editorBaseType)
        End Function

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return Row.IsReadOnly
            End Get
        End Property

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return GetType(CustomPropertyBag)
            End Get
        End Property

        Public Overrides Function GetValue(component As Object) As Object
            Return Row.Value
        End Function

        Public Overrides Sub SetValue(component As Object, value As Object)
            Row.Value = value
            OnValueChanged(component, EventArgs.Empty)
        End Sub

        Public Overrides Function CanResetValue(component As Object) As Boolean
            Return False
        End Function

        Public Overrides Sub ResetValue(component As Object)
        End Sub

        Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
            Return False
        End Function
    End Class

    ' A drop-down list of the row's choices only.
    Friend Class ChoicesConverter
        Inherits StringConverter
        Private ReadOnly Choices As CustomChoices

        Public Sub New(Choices As CustomChoices)
            Me.Choices = Choices
        End Sub

        Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
            Return New StandardValuesCollection(Choices)
        End Function
    End Class

    ' The '...' button of a row with OnClick: the delegate's returned text becomes the value.
    Friend Class OnClickEditor
        Inherits UITypeEditor

        Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.Modal
        End Function

        Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
            Dim Row = DirectCast(context.PropertyDescriptor, CustomPropertyDescriptor).Row
            Return Row.OnClick(Row, EventArgs.Empty)
        End Function
    End Class

    ' The '...' button of a row with UseFileNameEditor: an open-file dialog with the row's filter,
    ' starting in the row's folder. Cancel keeps the old value.
    Public Class UIFilenameEditor
        Inherits UITypeEditor

        Public Enum FileDialogType
            Open
        End Enum

        Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.Modal
        End Function

        Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
            Dim Row = DirectCast(context.PropertyDescriptor, CustomPropertyDescriptor).Row
            Using Dialog As New OpenFileDialog With {.Filter = Row.FileNameFilter, .InitialDirectory = Row.InitialDirectory}
                If Dialog.ShowDialog() = DialogResult.OK Then Return Dialog.FileName
            End Using
            Return value
        End Function
    End Class

End Namespace
