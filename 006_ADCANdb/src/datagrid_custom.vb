Public Class datagrid_custom
    Inherits DataGrid

    Public Overrides Function PreProcessMessage(ByRef msg As System.Windows.Forms.Message) As Boolean
        ' Masking with Keys.KeyCode drops the modifier bits.
        Dim keyCode As System.Windows.Forms.Keys = msg.WParam.ToInt32 And Keys.KeyCode

        ' Delete is blocked on every grid except the one bound to "CANdb". Returning True marks
        ' the key as handled, so rows cannot be deleted by keyboard there.
        If Me.DataMember <> "CANdb" Then
            ' If the key message is a Delete keystroke, then exit.
            If (msg.Msg = &H100) And (keyCode = Keys.Delete) Then
                ' do not do the delete-key but end the function
                Return True
            End If
        End If
        Return MyBase.PreProcessMessage(msg)

    End Function

    ' The rest makes up for Mono's DataGrid, whose private parts it reaches by reflection where no
    ' public or protected member does the job; under .NET it changes nothing.
    Friend Shared ReadOnly blnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
    Private Shared ReadOnly feldZeilen As Reflection.FieldInfo = Feld(GetType(DataGrid), "rows")
    Private Shared ReadOnly felderStapel() As Reflection.FieldInfo = {"data_source_stack", "data_grid_table_style_stack", "grid_style_stack"}.Select(Function(n) Feld(GetType(DataGrid), n)).ToArray
    Private Shared ReadOnly objNavigate As Object = Feld(GetType(DataGrid), "NavigateEvent")?.GetValue(Nothing)
    Private Shared ReadOnly feldRelationen As Reflection.FieldInfo = Feld(GetType(DataGridTableStyle), "table_relations")
    Private Shared ReadOnly feldVerwalter As Reflection.FieldInfo = Feld(GetType(BindingContext), "managers")
    Private strEbene As String = ""
    Private ReadOnly stapelEltern As New Stack(Of DataRow)

    Friend Shared Function Feld(ByVal typ As Type, ByVal strName As String) As Reflection.FieldInfo
        Return typ.GetField(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static)
    End Function

    ''' <summary>Mono opens the relation of the current row, not of rowNumber.</summary>
    Public Shadows Sub NavigateTo(ByVal rowNumber As Integer, ByVal relationName As String)
        ElternPruefen()
        If blnMono Then CurrentRowIndex = rowNumber
        MyBase.NavigateTo(rowNumber, relationName)
    End Sub

    Public Shadows Sub NavigateBack()
        ElternPruefen()
        MyBase.NavigateBack()
    End Sub

    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        ElternPruefen()
        ' File → New: Mono paints the shown level while the cascade is deleting its rows.
        If blnMono AndAlso ListManager IsNot Nothing AndAlso ListManager.List.Cast(Of DataRowView).Any(Function(z) z.Row.RowState = DataRowState.Detached And Not z.IsNew) Then Return
        MyBase.OnPaint(pe)
    End Sub

    ''' <summary>A click on the relation link of an expanded row opens that row, not the current one.</summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ElternPruefen()
        Dim treffer As HitTestInfo = HitTest(e.X, e.Y)
        If blnMono AndAlso treffer.Type = HitTestType.Cell AndAlso IsExpanded(treffer.Row) AndAlso e.Y > GetCellBounds(treffer.Row, 0).Bottom Then CurrentRowIndex = treffer.Row
        ' Mono drops a pending tick when "+" in the row header is clicked; Windows commits it first.
        If blnMono AndAlso treffer.Type = HitTestType.RowHeader AndAlso ListManager IsNot Nothing Then EndEdit(TableStyles(CType(ListManager.List, DataView).Table.TableName).GridColumnStyles(CurrentCell.ColumnNumber), CurrentRowIndex, False)
        MyBase.OnMouseDown(e)
    End Sub

    ''' <summary>
    ''' Mono keeps the rows of the levels above (stapelEltern, filled only under Mono) to paint
    ''' them as parent rows and to go back to them. When they have left their table (File → New,
    ''' Open Setup), painting and NavigateBack throw; the grid goes back to the top level, as on
    ''' Windows.
    ''' </summary>
    Private Sub ElternPruefen()
        If Not stapelEltern.Any(Function(z) z.RowState = DataRowState.Detached Or z.RowState = DataRowState.Deleted) Then Return
        For Each feldStapel As Reflection.FieldInfo In felderStapel
            CType(feldStapel.GetValue(Me), Stack).Clear()
        Next
        stapelEltern.Clear()
        strEbene = DataMember.Split("."c)(0)
        SetDataBinding(DataSource, strEbene)
    End Sub

    ''' <summary>
    ''' Mono's NavigateTo empties the row array, then reads the BindingContext and rebinds; when the
    ''' new level has a table style of its own, the rebind lays out the missing rows
    ''' (NullReferenceException). The array is kept from being empty in between.
    ''' </summary>
    Public Overrides Property BindingContext() As BindingContext
        Get
            If blnMono AndAlso feldZeilen.GetValue(Me) Is Nothing Then feldZeilen.SetValue(Me, Array.CreateInstance(feldZeilen.FieldType.GetElementType, 0))
            Return MyBase.BindingContext
        End Get
        Set(ByVal value As BindingContext)
            MyBase.BindingContext = value
        End Set
    End Property

    ''' <summary>
    ''' After each bind under Mono: the relations of the shown table go into its table style (Mono
    ''' fills them only for a style without column styles of its own, so there was no "+" and no
    ''' link); on a change of level the parent row is kept and Navigate is raised (Mono never
    ''' raises it, and its OnNavigate throws).
    ''' </summary>
    Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
        MyBase.OnDataSourceChanged(e)
        If Not blnMono OrElse ListManager Is Nothing Then Return
        Dim tabelle As DataTable = CType(ListManager.List, DataView).Table
        Dim stil As DataGridTableStyle = TableStyles(tabelle.TableName)
        If stil IsNot Nothing Then
            Dim relationen As ArrayList = feldRelationen.GetValue(stil)
            relationen.Clear()
            relationen.AddRange(tabelle.ChildRelations.Cast(Of DataRelation).Select(Function(r) r.RelationName).ToArray)
        End If
        Dim strVorher As String = strEbene
        strEbene = DataMember
        TiefereVerwerfen()
        Dim blnVor As Boolean = strEbene.StartsWith(strVorher & ".")
        Dim blnZurueck As Boolean = strVorher.StartsWith(strEbene & ".")
        If blnVor Then stapelEltern.Push(CType(BindingContext(DataSource, strVorher).Current, DataRowView).Row)
        If blnZurueck Then stapelEltern.Pop()
        If blnVor Or blnZurueck Then CType(Events(objNavigate), NavigateEventHandler)?.Invoke(Me, New NavigateEventArgs(blnVor))
    End Sub

    ''' <summary>
    ''' Mono's CurrencyManagers of the levels below the shown one stay subscribed to their parents;
    ''' when a level above changes its row they read a parent at position -1 and throw ("list
    ''' position"). They are dropped, the deepest first.
    ''' </summary>
    Private Sub TiefereVerwerfen()
        Dim verwalter As Hashtable = feldVerwalter.GetValue(BindingContext)
        Dim mitglied As Func(Of Object, String) = Function(k) If(k.GetType.GetField("source").GetValue(k) Is DataSource, CStr(k.GetType.GetField("member").GetValue(k)), "")
        For Each schluessel As Object In verwalter.Keys.Cast(Of Object).Where(Function(k) mitglied(k).StartsWith(DataMember & ".")).OrderByDescending(Function(k) mitglied(k).Length).ToArray
            Dim strMitglied As String = mitglied(schluessel)
            RemoveHandler BindingContext(DataSource, strMitglied.Remove(strMitglied.LastIndexOf("."c))).PositionChanged, [Delegate].CreateDelegate(GetType(EventHandler), verwalter(schluessel), "parent_PositionChanged")
            verwalter.Remove(schluessel)
        Next
    End Sub
End Class

''' <summary>
''' Spaltenstil der Auswahl-Häkchen im CANdb-Grid (AddColumn). Ein Häkchen wird nur in die Zeile
''' geschrieben, in der es bearbeitet wurde: Monos DataGridBoolColumn schreibt beim Beenden der
''' Bearbeitung ihren alten Wert sonst in die Zeile, die nach dem Neuaufbau der Tabelle (Setup
''' laden) an derselben Stelle steht.
''' </summary>
Public Class DataGridBoolColumnInherit
    Inherits DataGridBoolColumn

    Private objZeile As Object

    Private Shared ReadOnly felder() As Reflection.FieldInfo = {"editing_row", "editing_state", "model_state"}.Select(Function(n) datagrid_custom.Feld(GetType(DataGridBoolColumn), n)).ToArray

    ''' <summary>
    ''' Mono's column takes a row's value when its cell becomes current, paints the row from it and
    ''' writes it back when the cell is left, also when the user did not click it: a group command
    ''' in between was neither shown there nor kept. As on Windows, only a tick the user changed is
    ''' painted from the edit and written (its state without the Selected flag 8 differs from the
    ''' value it began with).
    ''' </summary>
    Private Function Geaendert() As Boolean
        Return Not datagrid_custom.blnMono OrElse (CInt(felder(1).GetValue(Me)) And Not 8) <> CInt(felder(2).GetValue(Me))
    End Function

    Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        Dim objBearbeitet As Object = If(Geaendert(), Nothing, felder(0).GetValue(Me))
        If objBearbeitet IsNot Nothing Then felder(0).SetValue(Me, -1)
        MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
        If objBearbeitet IsNot Nothing Then felder(0).SetValue(Me, objBearbeitet)
    End Sub

    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
        objZeile = Zeile(source, rowNum)
        ' Mono edits the current row while File → New deletes it; the exception would leave its
        ' grid unable to change the current cell again.
        If datagrid_custom.blnMono AndAlso objZeile IsNot Nothing AndAlso CType(objZeile, DataRow).RowState = DataRowState.Detached AndAlso Not CType(source.List(rowNum), DataRowView).IsNew Then Return
        MyBase.Edit(source, rowNum, bounds, [readOnly], displayText, cellIsVisible)
    End Sub

    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        If Zeile(dataSource, rowNum) Is objZeile AndAlso Geaendert() Then Return MyBase.Commit(dataSource, rowNum)
        Abort(rowNum)
        Return True
    End Function

    Private Shared Function Zeile(ByVal source As CurrencyManager, ByVal rowNum As Integer) As Object
        If rowNum < 0 OrElse rowNum >= source.Count Then Return Nothing
        Return CType(source.List(rowNum), DataRowView).Row
    End Function
End Class
