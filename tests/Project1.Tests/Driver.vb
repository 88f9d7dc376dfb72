Option Strict Off
Option Explicit On

Imports System.Threading

''' <summary>
''' Runs the program in this process on one UI thread, as its own start does: Form1 is shown and
''' its Shown handler runs the splash, the licence check and the reset. Message boxes are answered
''' and their texts kept; steps queued for a dialog run when that dialog is open.
''' </summary>
Friend Module Driver
	Public ReadOnly Messages As New List(Of String)
	Public Answer As DialogResult = DialogResult.Yes
	Private ReadOnly Steps As New List(Of KeyValuePair(Of String, Action(Of Form)))
	Private UiThread As Thread
	Private Ui As Control
	Private Pump As System.Windows.Forms.Timer
	Public Folder As String

	''' <summary>Starts the program (again) in a data folder of its own.</summary>
	Public Sub Start(Optional ByVal NewFolder As Boolean = True)
		If UiThread Is Nothing Then
			Dim Ready As New ManualResetEvent(False)
			UiThread = New Thread(Sub()
				Ui = New Control
				Ui.CreateControl()
				Dim H = Ui.Handle
				Pump = New System.Windows.Forms.Timer With {.Interval = 50}
				AddHandler Pump.Tick, AddressOf Tick
				Pump.Start()
				Ready.Set()
				Application.Run()
			End Sub)
			UiThread.SetApartmentState(ApartmentState.STA)
			UiThread.IsBackground = True
			UiThread.Start()
			Ready.WaitOne()
		End If
		If NewFolder Or Folder Is Nothing Then
			Folder = Path.Combine(Path.GetTempPath(), "AeroFoilTest" & Guid.NewGuid().ToString("N"))
			Directory.CreateDirectory(Folder)
		End If
		Directory.SetCurrentDirectory(Folder)
		Run(Sub()
			Global.Project1.My.MyProject.Forms.Form1 = Nothing
			Pi = 0
			Messages.Clear()
			MainForm = Global.Project1.My.MyProject.Forms.Form1
			MainForm.Show()
		End Sub)
		WaitFor(Function() Pi <> 0)
	End Sub

	' The running main window: the UI thread's default instance of Form1.
	Public MainForm As Form1

	' Reads a value on the UI thread, where the forms' default instances live.
	Public Function Read(Of T)(ByVal Value As Func(Of T)) As T
		Dim Result As T
		Run(Sub() Result = Value())
		Return Result
	End Function

	''' <summary>Runs a step on the UI thread and waits for it, modal dialogs included.</summary>
	Public Sub Run(ByVal Work As Action)
		Dim Failure As Exception = Nothing
		Dim Done As New ManualResetEvent(False)
		Ui.BeginInvoke(New Action(Sub()
			Try
				Work()
			Catch ex As Exception
				Failure = ex
			End Try
			Done.Set()
		End Sub))
		If Not Done.WaitOne(TimeSpan.FromSeconds(180)) Then Throw New TimeoutException("A UI step did not finish; messages: " & String.Join(" | ", Messages))
		If Failure IsNot Nothing Then Throw New Exception("UI step failed", Failure)
	End Sub

	''' <summary>Queues a step for the next open form of that name.</summary>
	Public Sub OnForm(ByVal FormName As String, ByVal Work As Action(Of Form))
		SyncLock Steps
			Steps.Add(New KeyValuePair(Of String, Action(Of Form))(FormName, Work))
		End SyncLock
	End Sub

	' Moves a scroll bar as the user does: the Value changes and its Scroll handlers run.
	Public Sub Scroll(ByVal Bar As ScrollBar, ByVal Value As Integer)
		Bar.Value = Value
		Bar.GetType().GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Bar, New Object() {New ScrollEventArgs(ScrollEventType.ThumbPosition, Value)})
	End Sub

	''' <summary>
	''' Like OnForm, but the step waits until no message box is open (the dialog's Load, which may
	''' show one, has ended), so it never runs in the middle of Load. A failure is kept in Messages.
	''' </summary>
	Public Sub OnFormLater(ByVal FormName As String, ByVal Work As Action(Of Form))
		OnForm(FormName, Sub(F)
			Dim Wait As New System.Windows.Forms.Timer With {.Interval = 50}
			AddHandler Wait.Tick, Sub()
				If Application.OpenForms.Cast(Of Form)().Any(Function(O) O.Visible AndAlso O.GetType().Name = "MessageBoxForm") Then Return
				Wait.Dispose()
				Try
					Work(F)
				Catch ex As Exception
					Messages.Add("Step failed: " & ex.ToString())
				End Try
			End Sub
			Wait.Start()
		End Sub)
	End Sub

	''' <summary>Answers the next InputBox (under Mono a plain Form with one TextBox) with Text.</summary>
	Public Sub Type(ByVal Text As String)
		OnForm("Form", Sub(F)
			F.Controls.OfType(Of TextBox)().First().Text = Text
			F.DialogResult = DialogResult.OK
		End Sub)
	End Sub

	''' <summary>Clicks a control (a label, a button) as the user would, raising its Click event.</summary>
	Public Sub Click(ByVal Target As Control)
		GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {EventArgs.Empty})
	End Sub

	''' <summary>Answers the next file dialog (Mono's CommonDialog form) as a user would: types the name and presses its OK button.</summary>
	''' A step for the form that opened it is queued only now, as that form counts as shown while it waits.
	Public Sub OnFileDialog(ByVal FileName As String, Optional ByVal ThenForm As String = Nothing, Optional ByVal ThenWork As Action(Of Form) = Nothing)
		OnForm("DialogForm", Sub(f)
			f.Controls.OfType(Of ComboBox)().First(Function(C) C.GetType() Is GetType(ComboBox) AndAlso C.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
			CType(f.AcceptButton, Button).PerformClick()
			If ThenWork IsNot Nothing Then OnFormOnTop(ThenForm, ThenWork)
		End Sub)
	End Sub

	''' <summary>
	''' Queues a step for that form that waits until no window it raised (a message box, say) is open
	''' over it, and none was answered since the step was queued (the code that raised it goes on).
	''' </summary>
	Public Sub OnFormOnTop(ByVal FormName As String, ByVal Work As Action(Of Form))
		Dim Answered = Messages.Count
		OnForm(FormName, Sub(f)
			If Messages.Count = Answered AndAlso Application.OpenForms.Cast(Of Form)().Last(Function(O) O.Visible) Is f Then Work(f) Else OnFormOnTop(FormName, Work)
		End Sub)
	End Sub

	Public Sub WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 60)
		Dim Until As Date = Now.AddSeconds(Seconds)
		Do Until Condition()
			If Now > Until Then Throw New TimeoutException("The program did not get there in time")
			Thread.Sleep(50)
		Loop
	End Sub

	Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
		For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToList()
			If Not Open.Visible Then Continue For
			If Open.GetType().Name = "MessageBoxForm" Then
				Dim Field = Open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
				Messages.Add(If(Field Is Nothing, Open.Text, CStr(Field.GetValue(Open))))
				Open.DialogResult = Answer
				Open.Close()
			ElseIf TypeOf Open Is frmSplashScreen Then
				Open.Close()
			Else
				Dim Found As Action(Of Form) = Nothing
				SyncLock Steps
					Dim Index = Steps.FindIndex(Function(S) S.Key = Open.Name Or S.Key = Open.GetType().Name)
					If Index >= 0 Then
						Found = Steps(Index).Value
						Steps.RemoveAt(Index)
					End If
				End SyncLock
				' Run after this tick returns, so that the timer goes on ticking in any modal loop the step opens.
				If Found IsNot Nothing Then Ui.BeginInvoke(New Action(Sub() Found(Open)))
			End If
		Next
	End Sub
End Module

' Closes the program's windows after the last test on the UI thread: under Mono a form left to the
' finalizer can throw while the test process exits.
<CollectionDefinition("Program")>
Public Class ProgramCollection
	Implements ICollectionFixture(Of ProgramShutdown)
End Class

Public Class ProgramShutdown
	Implements IDisposable

	Public Sub Dispose() Implements IDisposable.Dispose
		If Driver.MainForm Is Nothing Then Return
		Driver.Run(Sub()
			For Each Open As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
				Open.Dispose()
			Next
		End Sub)
	End Sub
End Class

