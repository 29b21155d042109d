Imports System.Collections.Concurrent
Imports System.Threading
Imports MoistAir

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: every test's forms live on one STA thread, as the program's forms live on its one
''' UI thread (the default instances of My.Forms belong to the thread that makes them).
''' </summary>
Friend Module Ui
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private ReadOnly uiThread As Thread = StartUiThread()

    Private Function StartUiThread() As Thread
        Dim t As New Thread(Sub()
                                For Each item In work.GetConsumingEnumerable()
                                    item()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    ''' <summary>Runs body on the UI thread and rethrows what it throws.</summary>
    Friend Sub Run(ByVal body As Action)
        Dim err As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             err = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    ''' <summary>The program's default form instances, as its own code reaches them.</summary>
    Friend ReadOnly Property Forms As MoistAir.My.MyProject.MyForms
        Get
            Return MoistAir.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Opens the main window afresh through its default instance, as the program's start does,
    ''' after closing every form an earlier test left and clearing the stored results.
    ''' </summary>
    Friend Function Start() As frmMair
        Forms.frmMair = Nothing
        Forms.frmTbl = Nothing
        Forms.frmCcnd = Nothing
        Forms.AboutMAir = Nothing
        Array.Clear(tblData, 0, tblData.Length)
        Forms.frmMair.Show()
        Return Forms.frmMair
    End Function

    ''' <summary>Opens the humidity table through its menu and fills in its fields.</summary>
    Friend Function FillTable(ByVal main As frmMair, ByVal fixedIndex As Integer, ByVal fixedValue As String, ByVal steppedIndex As Integer, ByVal min As String, ByVal max As String, ByVal inc As String) As frmTbl
        main.湿度表ToolStripMenuItem.PerformClick()
        Dim tbl = Forms.frmTbl
        tbl.cmbHData.SelectedIndex = fixedIndex
        tbl.txtHData.Text = fixedValue
        tbl.cmbVData.SelectedIndex = steppedIndex
        tbl.txtVmin.Text = min
        tbl.txtVmax.Text = max
        tbl.txtVinc.Text = inc
        Return tbl
    End Function

    ''' <summary>Clicks the new row, then row, as a user does; entering row raises RowEnter.</summary>
    Friend Sub Enter(ByVal grid As DataGridView, ByVal row As Integer)
        grid.CurrentCell = grid.Rows(grid.NewRowIndex).Cells(0)
        grid.CurrentCell = grid.Rows(row).Cells(0)
    End Sub

    ''' <summary>The texts of one grid row.</summary>
    Friend Function RowText(ByVal grid As DataGridView, ByVal row As Integer) As String()
        Return grid.Rows(row).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)).ToArray
    End Function

    ''' <summary>The clipboard's text, a line each, with the cells of a line joined by one space.</summary>
    Friend Function ClipboardLines() As String()
        Return Clipboard.GetText().Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) String.Join(" ", l.Split({vbTab}, StringSplitOptions.RemoveEmptyEntries))).ToArray
    End Function

    ''' <summary>The points of a printed page that are drawn in a colour.</summary>
    Friend Function Pixels(ByVal page As Bitmap, ByVal colour As Color) As HashSet(Of Point)
        Dim found As New HashSet(Of Point)
        For y = 0 To page.Height - 1
            For x = 0 To page.Width - 1
                If page.GetPixel(x, y).ToArgb = colour.ToArgb Then found.Add(New Point(x, y))
            Next
        Next
        Return found
    End Function

    ''' <summary>Prints through the menu, answering the print dialog, and returns page 1 as drawn.</summary>
    Friend Function PrintFirstPage(ByVal main As frmMair) As Bitmap
        Dim preview As New Printing.PreviewPrintController
        main.PrintDocument1.PrintController = preview
        Answering(Sub() main.印刷ToolStripMenuItem.PerformClick())
        Return CType(preview.GetPreviewPageInfo()(0).Image, Bitmap)
    End Function

    ''' <summary>
    ''' Runs act while a timer answers every modal box it opens, as a user would after a moment: a
    ''' message box is closed and its text kept; any other dialog is answered by prepare, then its
    ''' accept button. Returns the texts of the message boxes in the order shown.
    ''' </summary>
    Friend Function Answering(ByVal act As Action, Optional ByVal prepare As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim seen As New HashSet(Of Form)
        Dim answered As New HashSet(Of Form)
        Using timer As New System.Windows.Forms.Timer
            timer.Interval = 300
            AddHandler timer.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form).Where(Function(o) o.Modal).ToList
                                           ' A box is answered on the tick after it is first seen.
                                           If seen.Add(f) OrElse Not answered.Add(f) Then Continue For
                                           Dim text = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                           If text IsNot Nothing Then
                                               texts.Add(CStr(text.GetValue(f)))
                                               f.BeginInvoke(New Action(Sub() f.DialogResult = DialogResult.OK))
                                           Else
                                               If prepare IsNot Nothing Then prepare(f)
                                               Dim accept = CType(f.AcceptButton, Button)
                                               f.BeginInvoke(New Action(Sub() accept.PerformClick()))
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            act()
        End Using
        Return texts
    End Function
End Module
