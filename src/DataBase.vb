Imports System.Data.SQLite

''' <summary>
''' The owner sets the mode. With m_Result, a new row is appended to the grid and saved on OK. With
''' m_MainForm, one ticked set from the list is loaded into the main window.
''' </summary>
Public Class DataBase
    Dim Colnames As String = ""
    Dim commandstr As String = ""

    Dim myBindingSource As New BindingSource
    Dim myData As New DataTable
    Dim zeile As Integer

    Private Sub DataBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim SQLConnexi As New SQLite.SQLiteConnection("Data Source=" + dbsource)
        Dim SQLCmd As New SQLiteCommand

        Try
            Dim SQLAdapt As SQLiteDataAdapter
            SQLAdapt = New SQLiteDataAdapter
            myData.Clear()
            SQLConnexi.Open()
            commandstr = "SELECT Name FROM Parameter"
            SQLCmd = New SQLiteCommand(commandstr, SQLConnexi)
            SQLAdapt.SelectCommand = SQLCmd
            SQLAdapt.Fill(myData)
            SQLCmd.Dispose()
            SQLConnexi.Close()
            SQLConnexi.Dispose()
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' Without the table nothing below can be built, so the window closes.
            Me.Close()
            Exit Sub
        End Try

        'Spaltenköpfe der Datenbank bestimmen
        For Each ZeileObj As Object In myData.Rows
            ' Each name is bracket-quoted, and any "]" is stripped so it can't end the quote
            ' early. The order of rows in Parameter fixes the order of the parameter columns.
            Colnames += "[" & ZeileObj("Name").ToString.Replace("]", "") & "], "
        Next
        ' An empty Parameter table leaves Colnames empty, and Remove then throws, so this needs at
        ' least one parameter name.
        Colnames = Colnames.Remove(Colnames.Length - 2, 2)


        '################################### Views ################################

        '########################### Parameter Data Grid Views #####################
        ' Datagridviews

        'Verbindung zur SQL Datenbank herstellen
        SQLConnexi = New SQLite.SQLiteConnection("Data Source=" + dbsource)

        'Daten aus der DB in eine Tabelle laden, welche in BindingSource geladen wird:
        SQLCmd = New SQLiteCommand
        myData = New DataTable

        Try
            Dim SQLAdapt As SQLiteDataAdapter
            SQLAdapt = New SQLiteDataAdapter
            myData.Clear()
            SQLConnexi.Open()
            ' The parameter columns come after rowid, Date and Comment, so the copy loops below
            ' offset by 3.
            commandstr = "SELECT rowid, Date, Comment, " + Colnames + " FROM ParamDataBase"
            SQLCmd = New SQLiteCommand(commandstr, SQLConnexi)
            SQLAdapt.SelectCommand = SQLCmd
            SQLAdapt.Fill(myData)
            SQLCmd.Dispose()
            SQLConnexi.Close()
            SQLConnexi.Dispose()
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' Without the table nothing below can be built, so the window closes.
            Me.Close()
            Exit Sub
        End Try

        '#########################  Parameter Data Base #############################

        ' All parameters are stored in one list
        ' Listview
        ParametersListView.View = View.Details
        ParametersListView.GridLines = True

        ParametersListView.Columns.Clear()
        ParametersListView.Items.Clear()

        For Each Spalte As DataColumn In myData.Columns
            ParametersListView.Columns.Add(Spalte.ToString())
        Next

        For Each DatenZeile As DataRow In myData.Rows
            Dim listitem As ListViewItem = ParametersListView.Items.Add(DatenZeile(0))
            For i As Integer = 1 To myData.Columns.Count - 1
                listitem.SubItems.Add(DatenZeile(i))
            Next
        Next

        ParametersListView.Columns(0).Text = "No"

        ' Every column but the last gets at least 90 pixels.
        For i = 0 To ParametersListView.Columns.Count - 2 'Iterates only to second last collumn index.
            ParametersListView.Columns(i).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)  ' Autochange Column Widths according to text length
            If ParametersListView.Columns(i).Width < 90 Then
                ParametersListView.Columns(i).Width = 90
            End If
        Next
        'Last Column at Width of Content.
        ParametersListView.Columns(ParametersListView.Columns.Count - 1).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)


        DesignListview(ParametersListView) 'Assign custom font and colors to ListView

        myBindingSource.DataSource = myData
        ' The grid is bound once its source holds the table; bound earlier, it stays empty under Mono.
        ParamDataGrid.DataSource = myBindingSource

        If Owner Is m_Result Then
            ParamDataGrid.Visible = True

            'Neue Zeile anhaengen
            Dim tempDataRow As DataRow
            tempDataRow = myData.NewRow

            tempDataRow.BeginEdit()
            tempDataRow("rowid") = ParamDataGrid.RowCount.ToString
            tempDataRow("Comment") = "Comment"
            tempDataRow("Date") = DateTime.Today.ToString("dd/MM/yyyy") & " " & Now.ToShortTimeString

            If calibration = True Then
                ' Each loop fills the columns after the first three. For example, 5 parameters
                ' give 8 grid columns, so i runs 0..4 and fills data columns 3..7 from
                ' calisol(2..6) or initials(0..4).
                For i As Integer = 0 To ParamDataGrid.Columns.Count - 4
                    tempDataRow(i + 3) = calisol(i + 2)
                Next
            Else
                For i As Integer = 0 To ParamDataGrid.Columns.Count - 4
                    tempDataRow(i + 3) = initials(i)
                Next
            End If

            DesignDataGridView(ParamDataGrid)

            For i = 0 To ParamDataGrid.ColumnCount - 1
                ParamDataGrid(i, ParamDataGrid.RowCount - 1).Style.Font = New Drawing.Font("Arial", 11, FontStyle.Italic)
            Next

            tempDataRow.EndEdit()

            ' The row is added only after all its fields are set. Update in SaveParam then inserts
            ' it as an added row.
            myData.Rows.Add(tempDataRow)

            ParametersListView.Visible = False
        End If

        If Owner Is m_MainForm Then
            ParamDataGrid.Visible = False
            ParametersListView.Visible = True
        End If
    End Sub

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancButton.Click
        Me.Close()
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click

        ' Only the first matching owner branch runs. With any other owner, OK does nothing and the
        ' window stays open.
        Select Case True
            Case Owner Is m_Result

                If SaveParam() Then Me.Close()
            Case Owner Is m_MainForm

                ' With no set ticked, or more than one, the window stays open.
                If ParametersListView.CheckedItems.Count = 0 Then
                    MsgBox("No parameter set selected.", vbInformation, "Exercise")
                End If
                If ParametersListView.CheckedItems.Count > 1 Then
                    MsgBox("Please select only one parameter set.", vbInformation, "Exercise")
                End If
                If ParametersListView.CheckedItems.Count = 1 Then
                    zeile = ParametersListView.CheckedIndices(0)
                    DatenAusListeInGrid(MainForm.ParameterDataGridView, zeile)
                    Me.Close()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Row i of DGV gets parameter i, so DGV rows must follow the Parameter order. DGV must not
    ''' have more rows than there are parameter columns.
    ''' </summary>
    Sub DatenAusListeInGrid(ByVal DGV As DataGridView, ByVal ZeilenIndex As Integer)
        'Uebertragung der Datensatzwerte aus der Listview in den ParamGrid 
        Dim vspalte As Integer = 1  'Werte in MainForm.ParameterDataGridView
        Dim offset As Integer = 3   ' Parameter rowid, comment, date in ListView
        For i As Integer = 0 To DGV.RowCount - 1
            DGV.Item(vspalte, i).Value = ParametersListView.Items.Item(ZeilenIndex).SubItems(i + offset).Text
        Next
    End Sub

    ''' <summary>
    ''' True when the changes are saved; after a failure OK leaves the window open with them.
    ''' </summary>
    Function SaveParam() As Boolean
        'Datenbank verbinden
        Dim SQLConnexi As New SQLite.SQLiteConnection("Data Source=" + dbsource)

        Try
            commandstr = "SELECT rowid, Comment, Date, " + Colnames + " FROM ParamDataBase"
            Dim SQLAdapt As New SQLiteDataAdapter(commandstr, SQLConnexi)

            ' The builder must exist before Update, because it supplies the insert and update
            ' commands the adapter otherwise lacks.
            Dim objSqlCmdBuilder As New SQLiteCommandBuilder(SQLAdapt)
            myBindingSource.EndEdit()
            SQLAdapt.Update(myData)
            MsgBox("All changes saved.")
            SaveParam = True
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        SQLConnexi.Dispose()
        ' This runs whether or not the save failed, and sets the cells styled italic at load back
        ' to regular.
        For i = 0 To ParamDataGrid.ColumnCount - 1
            ParamDataGrid(i, ParamDataGrid.RowCount - 1).Style.Font = New Drawing.Font("Arial", 10, FontStyle.Regular)
        Next
    End Function


End Class
