' Test support: a fresh SQL Server stand-in with the schema and the sample data for each test,
' taps on the card reader stand-in, and an answerer for the modal dialogs that the screens show.

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Database
    Implements IDisposable

    Public Shared ReadOnly Root As String = FindRoot(AppDomain.CurrentDomain.BaseDirectory)
    ''' <summary>
    ''' The stand-in of the current test; one left by a test that failed in its constructor is ended.
    ''' </summary>
    Private Shared Server As Process
    ''' <summary>
    ''' The SQLite file of the current test's stand-in.
    ''' </summary>
    Public Shared DataFile As String

    Private Shared Function FindRoot(Folder As String) As String
        Do Until IO.File.Exists(IO.Path.Combine(Folder, "src/Database/GamePOS.sql"))
            Folder = IO.Path.GetDirectoryName(Folder)
        Loop
        Return Folder
    End Function

    ''' <summary>
    ''' This machine's MAC as SplashFrm reads it.
    ''' </summary>
    Public Shared Function MAC() As String
        Return Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces().First(Function(n) n.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up And n.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Loopback).GetPhysicalAddress().ToString()
    End Function

    Public Sub New()
        Dim Sample = IO.Path.GetTempFileName()
        IO.File.WriteAllText(Sample, IO.File.ReadAllText(IO.Path.Combine(Root, "stubs/SqlServer/SampleData.sql")).Replace("__POSMAC__", MAC()))
        If Server IsNot Nothing Then Dispose()
        DataFile = IO.Path.GetTempFileName()
        IO.File.Delete(DataFile)
        Server = Process.Start(New ProcessStartInfo("mono", "SqlServer.exe --data " & DataFile & " " & IO.Path.Combine(Root, "src/Database/GamePOS.sql") & " " & Sample) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
        Do Until Server.StandardOutput.ReadLine().StartsWith("listening")
        Loop
        ' The program reads its print files and writes LastPrint.txt where its executable lies,
        ' which under the test runner is the runner's folder.
        For Each Name In {"PrintHeader.txt", "PrintFooter.txt"}
            IO.File.Copy(Name, IO.Path.Combine(Application.StartupPath, Name), True)
        Next
        SplashFrm.RFIDID = ""
        SplashFrm.RFIDIDWRITE = ""
        SplashFrm.NFCPause = False
        SplashFrm.LastReprintTime = ""
        IO.File.Delete(UI.CardFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
        If Not Server.HasExited Then Server.Kill()
        Server.WaitForExit()
        Server = Nothing
        Data.SqlClient.SqlConnection.ClearAllPools()
    End Sub

End Class

''' <summary>
''' Each test runs on its own fresh database.
''' </summary>
Public MustInherit Class DatabaseTest
    Implements IDisposable
    Private ReadOnly Db As New Database

    Public Sub Dispose() Implements IDisposable.Dispose
        Db.Dispose()
    End Sub
End Class

Public Module UI
    Public ReadOnly CardFile As String = If(Environment.GetEnvironmentVariable("WINSCARD_CARD_FILE"), "/tmp/gamepos-card")
    Public ReadOnly PrintFolder As String = If(Environment.GetEnvironmentVariable("GAMEPOS_PRINTS"), "/tmp/gamepos-prints")
    ''' <summary>
    ''' The texts of the message boxes shown, answered with OK.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' What to type into the next dialogs that ask for text (input boxes, the password form).
    ''' </summary>
    Public ReadOnly Answers As New Queue(Of String)
    ''' <summary>
    ''' The button to press on another modal form, such as PopupBtnFrm.
    ''' </summary>
    Public Press As String = ""
    Private WithEvents Answerer As Timer
    Private AnswererThread As Threading.Thread

    Public Sub Pump(Milliseconds As Integer)
        If AnswererThread IsNot Threading.Thread.CurrentThread Then
            Answerer = New Timer With {.Interval = 50, .Enabled = True}
            AnswererThread = Threading.Thread.CurrentThread
        End If
        Dim Until = Now.AddMilliseconds(Milliseconds)
        Do While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Public Function WaitFor(Condition As Func(Of Boolean), Optional Milliseconds As Integer = 8000) As Boolean
        Dim Until = Now.AddMilliseconds(Milliseconds)
        Do Until Condition()
            If Now > Until Then Return False
            Pump(50)
        Loop
        Return True
    End Function

    Public Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function

    ''' <summary>
    ''' Puts a card on the reader stand-in and takes it off again.
    ''' </summary>
    Public Sub Tap(UID As String)
        IO.File.WriteAllText(UI.CardFile, UID)
        Pump(700)
        IO.File.Delete(UI.CardFile)
        Pump(500)
    End Sub

    ''' <summary>
    ''' Starts the program as its start form does, and waits for the Till Open screen.
    ''' </summary>
    Public Function Start() As TillOpenFrm
        GamePOS.My.MyProject.Forms.SplashFrm.Show()
        WaitFor(Function() Open(Of TillOpenFrm)() IsNot Nothing, 10000)
        Return Open(Of TillOpenFrm)()
    End Function

    ''' <summary>
    ''' Closes every form, the start form last (closing the Till Open screen shows it again).
    ''' </summary>
    Public Sub CloseAll()
        For Round = 1 To 3
            For Each Form In Application.OpenForms.Cast(Of Form).OrderBy(Function(f) TypeOf f Is SplashFrm).ToList()
                Form.Close()
                Pump(200)
            Next
        Next
        Messages.Clear()
        Answers.Clear()
        Press = ""
    End Sub

    ''' <summary>
    ''' Raises a key on a form, as its KeyPreview handlers see it.
    ''' </summary>
    Public Sub Key(Form As Form, KeyCode As Keys)
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, {New KeyEventArgs(KeyCode)})
        Pump(300)
    End Sub

    Public Sub Click(Target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {EventArgs.Empty})
        Pump(100)
    End Sub

    ''' <summary>
    ''' Starts the program, opens the till with F1 and opens the ticket screen from the main screen.
    ''' </summary>
    Public Function OpenTickets() As TicketsFrm
        Key(Start(), Keys.F1)
        Open(Of MainFrm)().btnTickets.PerformClick()
        WaitFor(Function() Open(Of TicketsFrm)() IsNot Nothing)
        Pump(500)
        Return Open(Of TicketsFrm)()
    End Function

    ''' <summary>
    ''' The first row that a query of the database gives, as text with its values joined by "|".
    ''' </summary>
    Public Function Value(sql As String, ParamArray values() As Object) As String
        Dim Table = CoreFunctions.Query(sql, values)
        Return If(Table.Rows.Count = 0, Nothing, String.Join("|", Table.Rows(0).ItemArray))
    End Function

    Public Function NewPrints(Action As Action, Optional Count As Integer = 1) As String()
        IO.Directory.CreateDirectory(PrintFolder)
        Dim Before = IO.Directory.GetFiles(PrintFolder)
        Action()
        Dim Found() As String = {}
        WaitFor(Function()
                    Found = IO.Directory.GetFiles(PrintFolder, "*.pdf").Except(Before).OrderBy(Function(f) IO.File.GetLastWriteTime(f)).ToArray()
                    Return Found.Length >= Count
                End Function, 15000)
        Pump(500)
        Return Found
    End Function

    ''' <summary>
    ''' The text of a printed page.
    ''' </summary>
    Public Function PdfText(File As String) As String
        Return Run("pdftotext", "-layout """ & File & """ -")
    End Function

    ''' <summary>
    ''' The text of the QR code or barcode on a printed page.
    ''' </summary>
    Public Function Barcode(File As String) As String
        Dim Png = IO.Path.GetTempFileName()
        Run("pdftoppm", "-r 300 -png -singlefile """ & File & """ " & Png)
        Using Page As New Bitmap(Png & ".png")
            Dim Reader As New ZXing.BarcodeReader
            Reader.Options.TryHarder = True
            Return Reader.Decode(Page)?.Text
        End Using
    End Function

    ''' <summary>
    ''' The lines that the last sale wrote for a reprint.
    ''' </summary>
    Public Function LastPrint() As String()
        Return IO.File.ReadAllLines(IO.Path.Combine(Application.StartupPath, "LastPrint.txt"))
    End Function

    Public Function Cells(Grid As DataGridView, Row As Integer) As String
        Return String.Join("|", Grid.Rows(Row).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))
    End Function

    Public Function Run(Program As String, Arguments As String) As String
        Dim Info As New ProcessStartInfo(Program, Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using P = Process.Start(Info)
            Dim Output = P.StandardOutput.ReadToEnd()
            P.WaitForExit()
            Return Output
        End Using
    End Function

    Private Sub Answerer_Tick(sender As Object, e As EventArgs) Handles Answerer.Tick
        For Each Dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal And f.Visible).ToList()
            Dim Text = Dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If Text IsNot Nothing Then
                Messages.Add(Text.GetValue(Dialog))
                Dialog.Close()
                Continue For
            End If
            Dim Controls = All(Dialog)
            Dim Box = Controls.OfType(Of TextBox).FirstOrDefault()
            If Box IsNot Nothing And Answers.Count > 0 Then Box.Text = Answers.Dequeue()
            Dim Button = Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = Press Or (Box IsNot Nothing And (b.Text = "OK" Or b.Text = "Submit")))
            If Button IsNot Nothing Then
                Messages.Add(Dialog.Name)
                Button.PerformClick()
            End If
        Next
    End Sub

    Private Function All(Parent As Control) As List(Of Control)
        Dim List As New List(Of Control)
        For Each Child As Control In Parent.Controls
            List.Add(Child)
            List.AddRange(All(Child))
        Next
        Return List
    End Function
End Module
