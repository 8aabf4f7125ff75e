Imports System.Collections.Concurrent
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test's body on one thread with a message loop, where the program's default forms
''' live, and lays out the settings and files the program's start would.
''' </summary>
Friend Module TestSupport
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly Worker As Thread = StartWorker()
    Public ReadOnly CaseDir As String = Path.Combine(Path.GetTempPath(), "am-tests-" & Guid.NewGuid().ToString("N"))
    Private bPrepared As Boolean
    Private bHeld As Boolean

    Private Function StartWorker() As Thread
        Dim oThread As New Thread(Sub()
                                      For Each oAction As Action In Work.GetConsumingEnumerable()
                                          oAction()
                                      Next
                                  End Sub)
        oThread.SetApartmentState(ApartmentState.STA)
        oThread.IsBackground = True
        oThread.Start()
        Return oThread
    End Function

    ''' <summary>Runs body on the forms' thread, after the program's settings and rules workbook
    ''' are in place, as the given installation type, with no unsaved change.</summary>
    Public Sub OnUi(ByVal sInstallType As String, ByVal body As Action)
        If bHeld Then Throw New TimeoutException("The forms' thread is still held by an open dialog.")
        Dim oFailure As Exception = Nothing
        Using oDone As New ManualResetEventSlim()
            Work.Add(Sub()
                         Try
                             Prepare()
                             gsInstallType = sInstallType
                             gbModified = False
                             body()
                         Catch ex As Exception
                             oFailure = ex
                         Finally
                             oDone.Set()
                         End Try
                     End Sub)
            ' A dialog left open holds the forms' thread; the test fails instead of waiting on.
            bHeld = Not oDone.Wait(TimeSpan.FromSeconds(120))
            If bHeld Then Throw New TimeoutException("The forms' thread is held by an open dialog.")
        End Using
        If oFailure IsNot Nothing Then Throw New Exception(oFailure.ToString(), oFailure)
    End Sub

    Public ReadOnly Property Main As frmMainForm
        Get
            Return AM.My.MyProject.Forms.frmMainForm
        End Get
    End Property

    Public Function Pref(ByVal sKey As String) As String
        Return GetSetting("AM26", "Preferences", sKey, "")
    End Function

    ' What the installer and Main do before any job: the version, the log, App_Path with the rules
    ' workbook under the name this process's version looks for, Def_file_locs with the case files.
    Private Sub Prepare()
        If bPrepared Then Exit Sub
        bPrepared = True
        gsVersion = "AM"
        glGenLogFile = True
        Dim sData As String = Path.GetDirectoryName(GetType(TestSupport).Assembly.Location)
        Do Until File.Exists(Path.Combine(sData, "data", "Evaluation.AM8"))
            sData = Path.GetDirectoryName(sData)
        Loop
        sData = Path.Combine(sData, "data")
        Directory.CreateDirectory(CaseDir)
        Dim oVersion As Version = AM.My.MyProject.Application.Info.Version
        Dim sRules As String = "AM_" & oVersion.Major.ToString("00") & oVersion.Minor.ToString("00") & "01"
        File.Copy(Path.Combine(sData, "AM_260101E.abs"), Path.Combine(CaseDir, sRules & "E.abs"))
        File.Copy(Path.Combine(sData, "AM_260101.abs"), Path.Combine(CaseDir, sRules & ".abs"))
        File.Copy(Path.Combine(sData, "Evaluation.AM8"), Path.Combine(CaseDir, "Evaluation.AM8"))
        File.Copy(Path.Combine(sData, "Default.AM8"), Path.Combine(CaseDir, "Default.AM8"))
        SaveSetting("AM26", "Preferences", "App_Path", CaseDir & Path.DirectorySeparatorChar)
        SaveSetting("AM26", "Preferences", "Def_file_locs", CaseDir & Path.DirectorySeparatorChar)
        Main.DisplayF1Book.Attach(Main.F1Book1.Title)
        Main.Show()
    End Sub

    ''' <summary>Loads the rules workbook and opens a case file of CaseDir, as Main does.</summary>
    Public Sub OpenCase(Optional ByVal sCaseFile As String = "Evaluation.AM8")
        get_latest_ABS(Main)
        Main.SSTab1.SelectedIndex = 0
        OpenARFile(Path.Combine(CaseDir, sCaseFile))
    End Sub

    ''' <summary>While body runs, hands each of the program's windows that opens to answer, once.</summary>
    Public Sub Answering(ByVal answer As Action(Of Form), ByVal body As Action)
        Dim oSeen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Using oTimer As New System.Windows.Forms.Timer()
            oTimer.Interval = 100
            AddHandler oTimer.Tick, Sub()
                                        For Each oForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            If oForm.Visible AndAlso oSeen.Add(oForm) Then answer(oForm)
                                        Next
                                    End Sub
            oTimer.Start()
            body()
        End Using
    End Sub

    ''' <summary>Presses the button of this caption (any "&amp;" aside) on the form.</summary>
    Public Sub Press(ByVal oForm As Control, ByVal sCaption As String)
        For Each oControl As Control In oForm.Controls
            If TypeOf oControl Is Button AndAlso oControl.Text.Replace("&", "") = sCaption Then
                DirectCast(oControl, Button).PerformClick()
                Exit Sub
            End If
            If oControl.HasChildren Then Press(oControl, sCaption)
        Next
    End Sub

    ''' <summary>The text of every label of the form.</summary>
    Public Function Labels(ByVal oForm As Control) As String
        Return String.Join("|", oForm.Controls.OfType(Of Label)().Select(Function(l) l.Text))
    End Function
End Module
