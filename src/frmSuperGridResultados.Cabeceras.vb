' Builds the nested column-group headers of a SuperGrid results grid and handles clicks on its
' headers. Each header builder looks up the display positions of a first and a last column by name
' and uses them as the header's span; parent headers gather child headers built from four-string
' arrays by Get_General_Header. InitializeGrid wires the grid events. When data binding completes,
' _DataBound is set and Formatear_SuperGrid runs, and Inicializar_SuperGrid only resets columns
' once that flag is set. A right-click on a column or group header records _HitColumn, stores the
' selected span in _StartColIndex and _EndColIndex, and opens the InColumnHeader menu.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid

Partial Public Class frmSuperGridResultados
    Inherits DevComponents.DotNetBar.Metro.MetroForm


#Region "INICIALIZACION GRID"

    ''' <summary>
    ''' Builds a "CTD" parent header with one child group per measured variable. Each child spans
    ''' from the variable's column at the smallest depth to its column at the largest depth, where
    ''' both depths are read from CTD_datos for the current mvarIdMMB03.
    ''' </summary>
    Private Function GetAdd_CTD_Header(ByVal columns As GridColumnCollection) As ColumnGroupHeader
        'CTD ***************************************************************************************
        Dim headerCTD As ColumnGroupHeader = New ColumnGroupHeader()
        headerCTD.Name = "CTD"
        headerCTD.HeaderText = "CTD"
        headerCTD.MinRowHeight = 36
        ' CInt throws if mvarIdMMB03 is not numeric text, and the Catch-free function then passes
        ' the exception to its caller.
        Dim Wher As String = Generar_Consulta_Profundidades_CTD(CInt(Me.mvarIdMMB03))
        ' Wher is placed directly before the idMMB03 condition, so it must be empty or end in a
        ' connector such as AND.
        Dim ProfMin As Decimal = CDec(ejecutar_consulta_string("SELECT MIN(profundidadCTD) FROM CTD_datos  WHERE " + Wher + " idMMB03 = '" + Me.mvarIdMMB03 + "'"))
        Dim ProfMax As Decimal = CDec(ejecutar_consulta_string("SELECT MAX(profundidadCTD) FROM CTD_datos  WHERE " + Wher + " idMMB03 = '" + Me.mvarIdMMB03 + "'"))
        ' Formats to two decimals without grouping, left-pads with zeros to eight characters and
        ' turns a comma separator into a dot, so the suffix matches the column names in any
        ' locale. For example, 5.5 becomes "5,50", then "00005,50", then "00005.50", which gives
        ' the column "CTDtemp00005.50".
        Dim STmin As String = FormatNumber(ProfMin, 2, TriState.True, TriState.False, TriState.False).ToString.PadLeft(8, CType("0", Char)).Replace(",", ".")
        Dim STmax As String = FormatNumber(ProfMax, 2, TriState.True, TriState.False, TriState.False).ToString.PadLeft(8, CType("0", Char)).Replace(",", ".")
        ' Each entry holds the start column, end column, group name and caption, in the positions
        ' Get_General_Header reads.
        Dim lstAgrupacion As New List(Of IEnumerable(Of String))
        lstAgrupacion.Add(New String() {"CTDtemp" + STmin, "CTDtemp" + STmax, "CTDtemp", "Temperatura (ºC)"})
        lstAgrupacion.Add(New String() {"CTDcon" + STmin, "CTDcon" + STmax, "CTDcon", "Conductividad (mS/cm)"})
        lstAgrupacion.Add(New String() {"CTDpres" + STmin, "CTDpres" + STmax, "CTDpres", "Presión (dbar)"})
        lstAgrupacion.Add(New String() {"CTDoxi" + STmin, "CTDoxi" + STmax, "CTDoxi", "Oxígeno disuelto (ml/L)"})
        lstAgrupacion.Add(New String() {"CTDsal" + STmin, "CTDsal" + STmax, "CTDsal", "Salinidad (psu)"})
        lstAgrupacion.Add(New String() {"CTDvel" + STmin, "CTDvel" + STmax, "CTDvel", "Velocidad del sonido (m/s)"})
        Dim hC As ColumnGroupHeader
        ' Children are added in list order, and each span uses the display order at the time of
        ' this call.
        For I As Integer = 0 To lstAgrupacion.Count - 1
            hC = Get_General_Header(columns, lstAgrupacion.Item(I))
            headerCTD.GroupHeaders.Add(hC)
        Next
        Return headerCTD
    End Function

    ''' <summary>
    ''' Single-level header spanning OLASnumolas through OLASdispmed; both columns must exist and be
    ''' in that display order for the span to be valid.
    ''' </summary>
    Private Function GetAdd_OLAS_Header(ByVal columns As GridColumnCollection) As ColumnGroupHeader
        'OLAS ***************************************************************************************
        Dim headerOLAS As ColumnGroupHeader = New ColumnGroupHeader()
        headerOLAS.MinRowHeight = 36
        headerOLAS.Name = "OLAS"
        headerOLAS.HeaderText = "Sensor OLAS"
        headerOLAS.StartDisplayIndex = GetDisplayIndex(columns, "OLASnumolas")
        headerOLAS.EndDisplayIndex = GetDisplayIndex(columns, "OLASdispmed")
        Return headerOLAS
    End Function

    ''' <summary>
    ''' Single-level header spanning METEOvelvimed through METEOpresair, with the same column
    ''' preconditions as the OLAS header.
    ''' </summary>
    Private Function GetAdd_METEO_Header(ByVal columns As GridColumnCollection) As ColumnGroupHeader
        'METEO ***************************************************************************************
        Dim headerMETEO As ColumnGroupHeader = New ColumnGroupHeader()
        headerMETEO.MinRowHeight = 36
        headerMETEO.Name = "METEO"
        headerMETEO.HeaderText = "Sensor METEO"
        headerMETEO.StartDisplayIndex = GetDisplayIndex(columns, "METEOvelvimed")
        headerMETEO.EndDisplayIndex = GetDisplayIndex(columns, "METEOpresair")
        Return headerMETEO
    End Function

    ''' <summary>
    ''' Spans ContactName through ContactTitle, reading display indexes from the collection directly
    ''' instead of through GetDisplayIndex.
    ''' </summary>
    Private Function GetAdContactHeader(ByVal columns As GridColumnCollection) As ColumnGroupHeader
        'ContactInfo ********************************************************************************************************
        Dim headerCont As ColumnGroupHeader = New ColumnGroupHeader()
        headerCont.MinRowHeight = 36
        headerCont.Name = "ContactInfo"
        headerCont.HeaderText = "Contact"
        headerCont.StartDisplayIndex = columns.GetDisplayIndex(columns("ContactName"))
        headerCont.EndDisplayIndex = columns.GetDisplayIndex(columns("ContactTitle"))
        Return headerCont
    End Function

    ''' <summary>
    ''' Two-level header with no span of its own: its width comes from the address child followed by
    ''' the communication child, in that order.
    ''' </summary>
    Private Function GetAdRegInfoHeader(ByVal columns As GridColumnCollection) As ColumnGroupHeader
        'RegInfo ********************************************************************************************************
        Dim headerReg As ColumnGroupHeader = New ColumnGroupHeader()
        headerReg.Name = "RegInfo"
        headerReg.HeaderText = "Regional Information"
        headerReg.MinRowHeight = 36
        Dim hif As ColumnGroupHeader = GetRiAddrHeader(columns)
        Dim hic As ColumnGroupHeader = GetRiCommHeader(columns)
        headerReg.GroupHeaders.Add(hif)
        headerReg.GroupHeaders.Add(hic)
        Return headerReg
    End Function

    ''' <summary>
    ''' Spans the Address through PostalCode columns.
    ''' </summary>
    Private Function GetRiAddrHeader(ByVal columns As GridColumnCollection) As ColumnGroupHeader
        'Address Info
        Dim addrHeader As ColumnGroupHeader = New ColumnGroupHeader()
        addrHeader.Name = "AddrInfo"
        addrHeader.HeaderText = "Address Information"
        addrHeader.MinRowHeight = 36
        addrHeader.StartDisplayIndex = columns.GetDisplayIndex(columns("Address"))
        addrHeader.EndDisplayIndex = columns.GetDisplayIndex(columns("PostalCode"))
        Return addrHeader
    End Function

    ''' <summary>
    ''' Spans the Phone through Fax columns.
    ''' </summary>
    Private Function GetRiCommHeader(ByVal columns As GridColumnCollection) As ColumnGroupHeader
        'Comm
        Dim commHeader As ColumnGroupHeader = New ColumnGroupHeader()
        commHeader.Name = "CommInfo"
        commHeader.HeaderText = "Communication"
        commHeader.MinRowHeight = 36
        commHeader.StartDisplayIndex = columns.GetDisplayIndex(columns("Phone"))
        commHeader.EndDisplayIndex = columns.GetDisplayIndex(columns("Fax"))
        Return commHeader
    End Function

    ''' <summary>
    ''' Each call attaches every handler again, so calling it more than once makes each event run
    ''' its handler that many times.
    ''' </summary>
    Private Sub InitializeGrid()
        Try
            Dim grid As GridPanel = superGridControl1.PrimaryGrid
            grid.Name = "Tabla_Datos"
            grid.MinRowHeight = 20
            ' Does nothing until SuperGridControl1DataBindingComplete has set _DataBound, so
            ' before the first binding this call has no effect.
            Inicializar_SuperGrid()
            AddHandler superGridControl1.ColumnHeaderClick, New EventHandler(Of GridColumnHeaderClickEventArgs)(AddressOf ColumnHeaderClick)
            AddHandler superGridControl1.ColumnGroupHeaderClick, New EventHandler(Of GridColumnGroupHeaderClickEventArgs)(AddressOf GroupHeaderClick)
            AddHandler superGridControl1.ColumnGroupHeaderResized, New EventHandler(Of GridColumnGroupHeaderResizedEventArgs)(AddressOf SuperGridControl1ColumnGroupHeaderResized)
            AddHandler superGridControl1.ColumnGroupHeaderMarkupLinkClick, New EventHandler(Of GridColumnGroupHeaderMarkupLinkClickEventArgs)(AddressOf SuperGridControl1ColumnGroupHeaderMarkupLinkClick)
            AddHandler superGridControl1.ColumnHeaderMarkupLinkClick, New EventHandler(Of GridColumnHeaderMarkupLinkClickEventArgs)(AddressOf SuperGridControl1ColumnHeaderMarkupLinkClick)
            AddHandler superGridControl1.DataBindingComplete, New EventHandler(Of GridDataBindingCompleteEventArgs)(AddressOf SuperGridControl1DataBindingComplete)
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one Decimal column per name. Any exception, such as DataTable rejecting a duplicate
    ''' name, ends the loop silently, and the names before it stay added.
    ''' </summary>
    Private Sub AddNewColumns(ByVal table As DataTable, ByVal names As IEnumerable(Of String))
        Try
            For Each columnName As String In names
                Dim column As New DataColumn
                column.ColumnName = columnName
                column.DataType = Type.GetType("System.Decimal")
                table.Columns.Add(column)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs after each data binding: it sets row height and alternate row style, then hands off to
    ''' Formatear_SuperGrid.
    ''' </summary>
    Private Sub SuperGridControl1DataBindingComplete(sender As Object, e As GridDataBindingCompleteEventArgs)
        Try
            Dim grid As GridPanel = e.GridPanel
            Dim gridColumns As GridColumnCollection = grid.Columns
            grid.DefaultRowHeight = 40
            grid.UseAlternateRowStyle = True

            ' Set before formatting so that later Inicializar_SuperGrid calls perform their reset.
            _DataBound = True
            Formatear_SuperGrid()

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the grid back to its bound state: only the first _BaseColumnCount columns stay visible,
    ''' display order and header or cell images and backgrounds are cleared, and all group headers
    ''' are removed.
    ''' </summary>
    Private Sub Inicializar_SuperGrid()
        Try
            If Not _DataBound Then Return
            Dim grid As GridPanel = superGridControl1.PrimaryGrid
            Dim gridColumns As GridColumnCollection = grid.Columns
            Dim count As Integer = gridColumns.Count
            For index As Integer = 0 To count - 1
                Dim column As GridColumn = gridColumns(index)
                ' With _BaseColumnCount = 3, columns 0, 1 and 2 stay visible and every later
                ' column is hidden.
                column.Visible = (index < _BaseColumnCount)
                column.DisplayIndex = -1 ' Default DisplayIndex sort order
                column.HeaderStyles.Default.Image = Nothing
                column.HeaderStyles.Default.Background = Nothing
                column.HeaderStyles.MouseOver.Background = Nothing
                column.CellStyles.Default.Background = Nothing
            Next
            ' Group headers are cleared so the header builders can attach a fresh hierarchy
            ' without stacking on the old one.
            grid.ColumnHeader.GroupHeaders.Clear()
            grid.ClearAll()
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a parent header whose name and caption are Titulo, with one child per lstAgrupacion
    ''' entry. Only the start index is set, from the first column of the first entry. An empty list
    ''' makes Item(0) throw, which shows the message and returns Nothing.
    ''' </summary>
    Private Function GetClCurrentInfoHeader(ByVal Titulo As String, ByVal Nombre_Imagen As String, ByVal columns As GridColumnCollection, ByVal lstAgrupacion As List(Of IEnumerable(Of String))) As ColumnGroupHeader
        Try
            Dim headerCurrent As ColumnGroupHeader = New ColumnGroupHeader()
            headerCurrent.Name = Titulo
            headerCurrent.HeaderText = Titulo
            headerCurrent.MinRowHeight = 36
            Dim hC As ColumnGroupHeader
            For I As Integer = 0 To lstAgrupacion.Count - 1
                hC = Get_General_Header(columns, lstAgrupacion.Item(I))
                headerCurrent.GroupHeaders.Add(hC)
            Next
            headerCurrent.StartDisplayIndex = GetDisplayIndex(columns, lstAgrupacion.Item(0)(0))
            Return headerCurrent
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads positions 0 to 3 as start column, end column, name and caption. Fewer than four
    ''' elements, or any lookup that throws, shows the message and returns Nothing.
    ''' </summary>
    Private Function Get_General_Header(ByVal columns As GridColumnCollection, ByVal Cabeceras As IEnumerable(Of String)) As ColumnGroupHeader
        Try
            Dim header As ColumnGroupHeader = New ColumnGroupHeader()
            Dim strColIni As String = Cabeceras(0)
            Dim strColFin As String = Cabeceras(1)
            Dim strName As String = Cabeceras(2)
            Dim strCaption As String = Cabeceras(3)
            header.Name = strName
            header.HeaderText = strCaption
            header.MinRowHeight = 36
            header.StartDisplayIndex = GetDisplayIndex(columns, strColIni)
            header.EndDisplayIndex = GetDisplayIndex(columns, strColFin)
            Return header
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sets header text and width, which defaults to 115, and silently skips names that are not
    ''' found.
    ''' </summary>
    Private Sub SetColumnTw(ByVal columns As GridColumnCollection, ByVal name As String, ByVal text As String, Optional ByVal width As Integer = 115)
        Dim col As GridColumn = columns(name)
        If Not col Is Nothing Then
            col.HeaderText = text
            col.Width = width
        End If
    End Sub

    ''' <summary>
    ''' No Nothing check is made, so every name must be an existing column. Cells get the
    ''' MyCurrencyEditControl editor and are centred.
    ''' </summary>
    Private Sub SetupCurrencyColumns(ByVal columns As GridColumnCollection, ByVal names() As String)
        For Each name As String In names
            Dim column As GridColumn = columns(name)
            column.EditorType = GetType(MyCurrencyEditControl)
            column.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter
        Next
    End Sub

    ''' <summary>
    ''' Same precondition as SetupCurrencyColumns, but cells get the MyPercentEditControl editor.
    ''' </summary>
    Private Sub SetupPctColumns(ByVal columns As GridColumnCollection, ByVal names() As String)
        For Each name As String In names
            Dim column As GridColumn = columns(name)
            column.EditorType = GetType(MyPercentEditControl)
            column.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter
        Next
    End Sub

    ''' <summary>
    ''' Name and caption are suffixed with parametro. The span is first looked up from parametro
    ''' joined with the depths, then set again from a fixed column pair chosen by
    ''' CTE_VERSION_ACTUAL_DATOS. The first lookups still run, so those columns must be findable
    ''' too.
    ''' </summary>
    Private Function GetClProjectedInfoHeader(ByVal columns As GridColumnCollection, ByVal parametro As String, ByVal ProfIni As Integer, ByVal ProfFin As Integer) As ColumnGroupHeader
        Dim headerProjected As ColumnGroupHeader = New ColumnGroupHeader()
        headerProjected.Name = "ProjectedInfo" + parametro
        headerProjected.HeaderText = "Market Projection" + parametro
        headerProjected.MinRowHeight = 36
        ' & turns the Integer into text, so parametro "ADCPvel" with ProfIni 5 looks up
        ' "ADCPvel5".
        headerProjected.StartDisplayIndex = GetDisplayIndex(columns, parametro & ProfIni)
        headerProjected.EndDisplayIndex = GetDisplayIndex(columns, parametro & ProfFin)
        ' With version 1 the span is ProjectedInfoADCPvelz to ProjectedInfoADCPcor; with any other
        ' value it is ProjectedInfoADCPvel to ProjectedInfoADCPdir.
        If CTE_VERSION_ACTUAL_DATOS = 1 Then
            headerProjected.StartDisplayIndex = GetDisplayIndex(columns, "ProjectedInfoADCPvelz")
            headerProjected.EndDisplayIndex = GetDisplayIndex(columns, "ProjectedInfoADCPcor")
        Else
            headerProjected.StartDisplayIndex = GetDisplayIndex(columns, "ProjectedInfoADCPvel")
            headerProjected.EndDisplayIndex = GetDisplayIndex(columns, "ProjectedInfoADCPdir")
        End If

        Return headerProjected
    End Function

    ''' <summary>
    ''' Gives the column's current display position rather than its collection index. All header
    ''' spans depend on the order in force when they are built.
    ''' </summary>
    Private Function GetDisplayIndex(ByVal columns As GridColumnCollection, ByVal name As String) As Integer
        Return columns.GetDisplayIndex(columns(name))
    End Function

    Private Sub HideColumn(ByVal columns As GridColumnCollection, ByVal name As String)
        columns(name).Visible = False
    End Sub

    ''' <summary>
    ''' Passing Nothing for headerText keeps the column's existing caption.
    ''' </summary>
    Private Sub ShowColumn(ByVal columns As GridColumnCollection, ByVal name As String, ByVal dindex As Integer, Optional ByVal headerText As String = Nothing)
        Dim column As GridColumn = columns(name)
        column.Visible = True
        column.DisplayIndex = dindex
        If Not headerText Is Nothing Then
            column.HeaderText = headerText
        End If
    End Sub

    ''' <summary>
    ''' Collects the distinct text values of the clicked column across all FlatRows, keyed by the
    ''' value itself, into a dictionary local to this handler.
    ''' </summary>
    Private Sub SuperGridControl1ColumnHeaderMarkupLinkClick(sender As Object, e As GridColumnHeaderMarkupLinkClickEventArgs)
        Dim i As Integer = e.GridColumn.ColumnIndex

        Dim dic As Dictionary(Of String, String) = New Dictionary(Of String, String)
        For Each row As GridRow In e.GridPanel.FlatRows
            Dim valor As String = row.GetCell(i).Value.ToString
            If Not dic.ContainsKey(valor) Then
                dic.Add(valor, valor)
            End If

        Next

    End Sub

    Private Sub SuperGridControl1ColumnGroupHeaderMarkupLinkClick(sender As Object, e As GridColumnGroupHeaderMarkupLinkClickEventArgs)

    End Sub
    Private Sub SuperGridControl1ColumnGroupHeaderResized(sender As Object, e As GridColumnGroupHeaderResizedEventArgs)
    End Sub


    ''' <summary>
    ''' Returns n + 1 points, because VB array bounds are inclusive, spaced dx apart with random
    ''' negative heights. For example, width 100 and dx 25 give n = 4 and X values 0, 25, 50, 75 and
    ''' 100. A dx of 0 throws a division by zero.
    ''' </summary>
    Private Function GetChartData(ByVal r As Rectangle, ByVal dx As Integer) As Point()
        Dim n As Integer = r.Width \ dx
        Dim pts(n) As Point
        Dim rnd As Random = New Random
        Dim i As Integer
        For i = 0 To n
            ' Random.Next(0, Height) gives 0 to Height-1, so Y runs from -(Height-1) to 0, ready
            ' to be offset from the rectangle's bottom.
            pts(i) = New Point(i * dx, -rnd.Next(0, r.Height))
        Next
        Return pts
    End Function

    ''' <summary>
    ''' Moves the relative points into the rectangle: X is offset by r.X and Y by r.Bottom, so a Y
    ''' of -(Height-1) lands one pixel below r.Y.
    ''' </summary>
    Private Function GetChartPoints(ByVal r As Rectangle, ByVal pts1() As Point) As Point()
        Dim ptsF(pts1.Length - 1) As Point

        Dim i As Integer
        For i = 0 To ptsF.Length - 1
            ptsF(i).X = pts1(i).X + r.X
            ptsF(i).Y = pts1(i).Y + r.Bottom
        Next

        Return ptsF
    End Function

    ''' <summary>
    ''' Only right-clicks act. Any exception from the range lookup or the popup is swallowed without
    ''' a message.
    ''' </summary>
    Private Sub ColumnHeaderClick(ByVal sender As Object, ByVal e As GridColumnHeaderClickEventArgs)
        Try
            If e.MouseEventArgs.Button = MouseButtons.Right Then
                _HitColumn = e.GridColumn
                GetSelectedColumnRange()
                ShowContextMenu(InColumnHeader)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A selected hit column extends to the run of neighbouring selected columns under the same
    ''' parent header, in display order. An unselected hit column gives a one-column range.
    ''' </summary>
    Private Sub GetSelectedColumnRange()
        Dim grid As GridPanel = superGridControl1.PrimaryGrid
        Dim gridColumns As GridColumnCollection = grid.Columns
        If _HitColumn.IsSelected Then
            ' Get range of selected columns that contains _HitColumn
            Dim hitIndex As Integer = gridColumns.GetDisplayIndex(_HitColumn)
            Dim hitParent As ColumnGroupHeader = grid.ColumnHeader.GetParentHeader(hitIndex)
            _StartColIndex = GetStartDisplayIndex(grid, hitIndex, hitParent)
            _EndColIndex = GetEndDisplayIndex(grid, hitIndex, hitParent)
        Else
            ' Affect only the _HitColumn
            _StartColIndex = gridColumns.GetDisplayIndex(_HitColumn)
            _EndColIndex = _StartColIndex
        End If
    End Sub

    ''' <summary>
    ''' Walks left from hitIndex until IsChildColumn fails. For example, if display columns 2 to 5
    ''' are selected under one parent, column 1 is not, and the hit is 4, the result is 2.
    ''' </summary>
    Private Function GetStartDisplayIndex(ByVal panel As GridPanel, ByVal hitIndex As Integer, ByVal hitParent As ColumnGroupHeader) As Integer
        Dim startIndex As Integer = hitIndex

        For index As Integer = hitIndex To 0 Step -1
            If Not IsChildColumn(panel, hitParent, index) Then
                Exit For
            Else
                startIndex = index
            End If
        Next

        Return startIndex
    End Function

    ''' <summary>
    ''' Mirror of GetStartDisplayIndex walking right. In the same example, with column 6 unselected,
    ''' the result is 5.
    ''' </summary>
    Private Function GetEndDisplayIndex(ByVal panel As GridPanel, ByVal hitIndex As Integer, ByVal hitParent As ColumnGroupHeader) As Integer
        Dim endIndex As Integer = hitIndex

        Dim count As Integer = panel.Columns.Count
        For index As Integer = hitIndex To count - 1
            If Not IsChildColumn(panel, hitParent, index) Then
                Exit For
            Else
                endIndex = index
            End If
        Next

        Return endIndex
    End Function

    ''' <summary>
    ''' Hidden columns always count as children, so a range can run across them. A visible column
    ''' counts only if it is selected and has the same parent header object, compared by reference.
    ''' </summary>
    Private Function IsChildColumn(ByVal panel As GridPanel, ByVal hitParent As ColumnGroupHeader, ByVal index As Integer) As Boolean
        Dim gc As GridColumn = panel.Columns.ColumnAtDisplayIndex(index)
        If gc.Visible Then
            If gc.IsSelected = False Then
                Return False
            ElseIf Not (panel.ColumnHeader.GetParentHeader(index) Is hitParent) Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The group's last column, at EndDisplayIndex, becomes the hit column, so the range depends on
    ''' whether that column is selected.
    ''' </summary>
    Private Sub GroupHeaderClick(ByVal sender As Object, ByVal e As GridColumnGroupHeaderClickEventArgs)
        If e.MouseEventArgs.Button = MouseButtons.Right Then
            ' Store the hit column for later analysis by GetSelectedColumnRange.
            _HitGroupHeader = e.GroupHeader
            Dim gridColumns As GridColumnCollection = e.GridPanel.Columns
            _HitColumn = gridColumns.ColumnAtDisplayIndex(e.GroupHeader.EndDisplayIndex)

            GetSelectedColumnRange()
            ShowContextMenu(InColumnHeader)
        End If
    End Sub

    ''' <summary>
    ''' Steps a two-column sort key through its cycle. The second direction advances first, and past
    ''' 2 it wraps to 1 while the first direction advances, which wraps the same way. For example,
    ''' (1,2) becomes (2,1), (2,2) becomes (1,1) and (0,0) becomes (0,1). The array needs at least
    ''' two columns.
    ''' </summary>
    Private Function GetSortDir(ByVal cols() As GridColumn) As SortDirection()
        Dim dir0 As Integer = cols(0).SortDirection  ' default = 0
        Dim dir1 As Integer = cols(1).SortDirection  ' default = 0
        dir1 += 1
        If dir1 > 2 Then
            dir1 = 1 ' reset to Asc
            dir0 += 1
            If dir0 > 2 Then
                dir0 = 1
            End If
        End If
        Return New SortDirection() {CType(dir0, SortDirection), CType(dir1, SortDirection)}
    End Function

    ''' <summary>
    ''' Needs _HitGroupHeader from GroupHeaderClick. If that header is selected, every selected
    ''' sibling in the clicked header's collection is returned; otherwise only the hit header is.
    ''' </summary>
    Private Function GetSelectedHeaders(ByVal e As GridColumnGroupHeaderClickEventArgs) As List(Of ColumnGroupHeader)
        Dim headers As List(Of ColumnGroupHeader) = New List(Of ColumnGroupHeader)()
        If _HitGroupHeader.IsSelected Then
            Dim headerCollection As ColumnGroupHeaderCollection = e.GroupHeader.Collection
            For Each columnGroupHeader As ColumnGroupHeader In headerCollection
                If columnGroupHeader.IsSelected Then headers.Add(columnGroupHeader)
            Next
        Else
            headers.Add(_HitGroupHeader)
        End If
        Return headers
    End Function

    Private Sub ShowContextMenu(ByVal cm As ButtonItem)
        ' MousePosition is the cursor's screen position at the time of the call, so the menu opens
        ' where the right-click happened.
        cm.Popup(MousePosition)
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires on uncheck, so each toggle sets column headers to None, while
    ''' group header behaviour is left unchanged.
    ''' </summary>
    Private Sub CbChNoActionCheckedChanged(sender As Object, e As EventArgs) Handles cbChNoAction.CheckedChanged
        SetColHeaderAction(ColumnHeaderClickBehavior.None)
    End Sub

    Private Sub cmbAcción_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAcción.SelectedIndexChanged
        ' Index 0 selects Select. Any other index, including -1 when the selection is cleared,
        ' selects SortAndReorder for both header kinds.
        If cmbAcción.SelectedIndex = 0 Then
            SetColHeaderAction(ColumnHeaderClickBehavior.Select)
            SetGroupHeaderAction(ColumnHeaderClickBehavior.Select)
        Else
            SetColHeaderAction(ColumnHeaderClickBehavior.SortAndReorder)
            SetGroupHeaderAction(ColumnHeaderClickBehavior.SortAndReorder)
        End If
    End Sub

    ''' <summary>
    ''' Runs on check and on uncheck alike, so both set Select for column and group headers.
    ''' </summary>
    Private Sub CbChSelectCheckedChanged(sender As Object, e As EventArgs) Handles cbChSelect.CheckedChanged
        SetColHeaderAction(ColumnHeaderClickBehavior.Select)
        SetGroupHeaderAction(ColumnHeaderClickBehavior.Select)
    End Sub

    ''' <summary>
    ''' Runs on check and on uncheck alike, so both set SortAndReorder for column and group headers.
    ''' </summary>
    Private Sub CbChReorderCheckedChanged(sender As Object, e As EventArgs) Handles cbChReorder.CheckedChanged
        SetColHeaderAction(ColumnHeaderClickBehavior.SortAndReorder)
        SetGroupHeaderAction(ColumnHeaderClickBehavior.SortAndReorder)
    End Sub

    Private Sub SetColHeaderAction(ByVal cmode As ColumnHeaderClickBehavior)
        superGridControl1.PrimaryGrid.ColumnHeaderClickBehavior = cmode
        ' Gives focus back to the grid after the checkbox or combo took it, so the next header
        ' click goes straight to the grid.
        superGridControl1.Focus()
    End Sub

    Private Sub SetGroupHeaderAction(ByVal cmode As ColumnHeaderClickBehavior)
        superGridControl1.PrimaryGrid.ColumnGroupHeaderClickBehavior = cmode
        superGridControl1.Focus()
    End Sub

    Private Sub CmiAddHeader(ByVal sender As Object, ByVal e As EventArgs) Handles InSingleAddHeader.Click,
        InMultipleAddHeader.Click

    End Sub
#End Region

End Class
