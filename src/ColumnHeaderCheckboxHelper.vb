Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Public NotInheritable Class ColumnHeaderCheckboxHelper
    ' CheckEdit dictionary
    Private Shared _checkEditDictionary As Dictionary(Of String, CheckEdit)

    ' GridColumn event dictionaries
    Private Shared _gridColumnKeys As Dictionary(Of String, List(Of String))

    ' Checkbox column header locate offset
    Private Shared _offsetY As Integer

    ''' <summary>
    ''' Sets up target native grid column header to display the given check box.
    ''' </summary>
    ''' <param name="checkBox">CheckBox control.</param>
    ''' <param name="targetColumn">Native grid column header.</param>
    ''' <param name="offsetY">Checkbox offset if needed.</param>
    Public Shared Sub SetupCheckAllGridColumnHeader(ByVal checkBox As CheckEdit, ByVal targetColumn As GridColumn, Optional ByVal offsetY As Integer = 2)
        If checkBox Is Nothing Then Throw New ArgumentNullException(NameOf(checkBox))
        If targetColumn Is Nothing Then Throw New ArgumentNullException(NameOf(targetColumn))

        _offsetY = offsetY

        ' initialize dictionaries
        If _checkEditDictionary Is Nothing Then
            _checkEditDictionary = New Dictionary(Of String, CheckEdit)
        End If

        If _gridColumnKeys Is Nothing Then
            _gridColumnKeys = New Dictionary(Of String, List(Of String))
        End If

        ' grab usable object references
        Dim gridControl As GridControl = targetColumn.View.GridControl

        ' set target column width
        targetColumn.Width = 50

        ' ensure checkbox does not have focus
        checkBox.TabStop = False

        ' set control properties on checkbox target
        checkBox.Parent = gridControl
        checkBox.Text = String.Empty
        checkBox.Size = New Size(19, 19)
        checkBox.BringToFront()

        Dim dictionaryKey As String = gridControl.TopLevelControl.Name & gridControl.Name & targetColumn.Name
        If Not _checkEditDictionary.ContainsKey(dictionaryKey) Then
            ' add draw event handler to grid view
            AddHandler CType(targetColumn.View, GridView).CustomDrawColumnHeader, AddressOf Generic_CustomDrawColumnHeader

            ' establish CheckEdit 
            _checkEditDictionary.Add(dictionaryKey, checkBox)
        End If

        ' get dictionary key - this logic prevents adding duplicate event handlers
        Dim keyValue As String = gridControl.TopLevelControl.Name & gridControl.Name
        If Not _gridColumnKeys.ContainsKey(keyValue) Then
            ' add handleDestroyed event
            AddHandler gridControl.HandleDestroyed, AddressOf Generic_HandleDestroyed

            ' define and add new object to dictionary here
            _gridColumnKeys.Add(keyValue, New List(Of String))
        End If

        ' add target grid column name to list
        _gridColumnKeys.Item(keyValue).Add(dictionaryKey)
    End Sub

    Private Shared Sub Generic_CustomDrawColumnHeader(ByVal sender As Object, ByVal e As ColumnHeaderCustomDrawEventArgs)
        If sender Is Nothing OrElse e.Column Is Nothing Then Exit Sub

        Dim dictionaryKey As String = e.Column.View.GridControl.TopLevelControl.Name & e.Column.View.GridControl.Name & e.Column.Name
        If Not _checkEditDictionary.ContainsKey(dictionaryKey) Then
            Exit Sub
        End If


        ' grab target check edit object from dictionary
        Dim checkEdit As CheckEdit = _checkEditDictionary.Item(dictionaryKey)

        ' calculate the checkbox size
        Dim checkBoxSize As Size
        Using viewInfo As CheckEditViewInfo = CType(checkEdit.GetViewInfo, CheckEditViewInfo)
            checkBoxSize = New Size(viewInfo.CheckInfo.GlyphRect.Width, viewInfo.CheckInfo.GlyphRect.Height)
        End Using

        ' relocate the checkBox
        checkEdit.Left = CInt(e.Bounds.Left + ((e.Bounds.Width - checkBoxSize.Width) / 2)) - 2
        checkEdit.Top = CInt(e.Bounds.Top + ((e.Bounds.Height - checkBoxSize.Height) / 2)) - _offsetY
    End Sub

    Private Shared Sub Generic_HandleDestroyed(sender As Object, e As EventArgs)
        Dim gridControl As GridControl = CType(sender, GridControl)

        ' construct dictionary key value
        Dim parentKey As String = gridControl.TopLevelControl.Name & gridControl.Name
        If Not _gridColumnKeys.ContainsKey(parentKey) Then
            Exit Sub
        End If

        ' remove event handlers
        RemoveHandler gridControl.HandleDestroyed, AddressOf Generic_HandleDestroyed

        If _gridColumnKeys.ContainsKey(parentKey) Then
            ' create a copy
            Dim temp As New List(Of String)
            For Each key As String In _gridColumnKeys.Item(parentKey)
                temp.Add(key)
            Next

            ' remove items from dictionary
            For Each dictionaryKey As String In temp
                If _checkEditDictionary.ContainsKey(dictionaryKey) Then
                    ' one draw handler was added for each column's entry
                    RemoveHandler CType(gridControl.Views(0), GridView).CustomDrawColumnHeader, AddressOf Generic_CustomDrawColumnHeader
                    _checkEditDictionary.Remove(dictionaryKey)
                End If
            Next

            ' remove from dictionary
            _gridColumnKeys.Remove(parentKey)
        End If

        ' set dictionaries to nothing if needed
        If _gridColumnKeys.Count < 1 Then _gridColumnKeys = Nothing
        If _checkEditDictionary.Count < 1 Then _checkEditDictionary = Nothing
    End Sub
End Class
