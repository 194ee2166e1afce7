Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>Runs a test's steps on a thread of their own, whose message queue nothing else shares.</summary>
Friend Module Ui
    Public Sub Run(steps As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim thread As New Thread(Sub()
                                     Try
                                         steps()
                                     Catch ex As Exception
                                         failure = ExceptionDispatchInfo.Capture(ex)
                                     End Try
                                 End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        thread.Join()
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>Opens frmMain as Main does, on the test factory unless told another.</summary>
    Public Function Open(Optional factory As String = TestData.Factory) As frmMain
        Dim form As New frmMain
        form.Show()
        form.cboFactory.SelectedValue = factory
        Application.DoEvents()
        Return form
    End Function

    Public Sub Choose(list As ComboBox, value As String)
        list.SelectedValue = value
        Application.DoEvents()
        Assert.Equal(value, list.SelectedValue)
    End Sub

    ''' <summary>Presses QC Display and gives the slips of the records it shows.</summary>
    Public Function Slips(form As frmMain) As List(Of String)
        form.btnQC.PerformClick()
        Dim rows = CType(form.ultGridData.DataSource, DataTable).Rows.Cast(Of DataRow)
        Return rows.Select(Function(r) r("SLIPNO").ToString()).Distinct().OrderBy(Function(s) s).ToList()
    End Function

    ''' <summary>The grid's columns that are not hidden.</summary>
    Public Function Shown(grid As Infragistics.Win.UltraWinGrid.UltraGrid) As List(Of String)
        Dim names = CType(grid.DataSource, DataTable).Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)
        Return names.Where(Function(n) Not grid.DisplayLayout.Bands(0).Columns(n).Hidden).ToList()
    End Function

    Public Function Items(list As ListControl) As List(Of String)
        Dim names As New List(Of String)
        For Each row As DataRowView In CType(list.DataSource, DataTable).DefaultView
            names.Add(row("NAME").ToString())
        Next
        Return names
    End Function
End Module

''' <summary>Answers the modal windows that open on this thread while it lives, as a user would.</summary>
Friend Class Dialogs
    Implements IDisposable

    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private ReadOnly handled As New HashSet(Of Form)
    Private WithEvents timer As New Windows.Forms.Timer With {.Interval = 50}
    ''' <summary>The text of each message box, in the order they opened.</summary>
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    ''' <summary>The name a file dialog is given; without one it is cancelled.</summary>
    Public FileName As String
    Public Preview As Action(Of PrintPreviewDialog)

    Public Sub New()
        timer.Start()
    End Sub

    Private Sub Tick() Handles timer.Tick
        For Each form In Application.OpenForms.Cast(Of Form).ToList()
            If Not form.Visible OrElse Not handled.Add(form) Then Continue For
            Select Case form.GetType().Name
                Case "MessageBoxForm"
                    Messages.Add(CStr(form.GetType().GetField("msgbox_text", Hidden).GetValue(form)))
                    form.DialogResult = Answer
                Case "DialogForm"
                    Dim dialog = form.GetType().GetField("owner", Hidden).GetValue(form)
                    If FileName Is Nothing Then
                        form.DialogResult = DialogResult.Cancel
                    Else
                        CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = FileName
                        CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog), Button).PerformClick()
                    End If
                Case "PrintPreviewDialog"
                    Preview(CType(form, PrintPreviewDialog))
                    form.Close()
                Case Else
                    handled.Remove(form)
            End Select
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
