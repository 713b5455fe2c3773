Imports System.Collections.Concurrent
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one UI thread, with the library's folders in a temporary folder.
''' </summary>
Public Module TestHost
    Private ReadOnly moQueue As New BlockingCollection(Of Action)
    Private ReadOnly moThread As Thread = StartThread()

    Private Function StartThread() As Thread
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Path.GetTempPath, "JALVANO.Tests." & Guid.NewGuid.ToString))
        Dim oThread As New Thread(Sub()
                                      For Each oAction As Action In moQueue.GetConsumingEnumerable
                                          oAction()
                                      Next
                                  End Sub) With {.IsBackground = True}
        oThread.SetApartmentState(ApartmentState.STA)
        oThread.Start()
        Return oThread
    End Function

    ''' <summary>
    ''' Runs the action on the UI thread and rethrows what it throws.
    ''' </summary>
    Public Sub OnUI(Action As Action)
        Dim oError As Exception = Nothing
        Using oDone As New ManualResetEventSlim
            moQueue.Add(Sub()
                            Try
                                Action()
                            Catch ex As Exception
                                oError = ex
                            End Try
                            oDone.Set()
                        End Sub)
            oDone.Wait()
        End Using
        If oError IsNot Nothing Then Throw New Exception(oError.ToString, oError)
    End Sub

    ''' <summary>
    ''' Lets the forms handle their messages and timers for the given time.
    ''' </summary>
    Public Sub Pump(Optional Milliseconds As Integer = 300)
        Dim oEnd As Date = Date.Now.AddMilliseconds(Milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Date.Now < oEnd
    End Sub

    ''' <summary>
    ''' Forgets the built library, so the next GetLib reads the folders again, as a restart does.
    ''' </summary>
    Public Sub RestartLibrary()
        GetType(JALVANO.Library).GetField("moLibrary", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Calls a control's protected On... method, as Windows Forms does for user input.
    ''' </summary>
    Public Sub Raise(Target As Object, MethodName As String, Args As EventArgs)
        Dim oType As Type = Target.GetType
        Do
            For Each oMethod As Reflection.MethodInfo In oType.GetMethods(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.DeclaredOnly)
                If oMethod.Name = MethodName AndAlso oMethod.GetParameters.Length = 1 AndAlso oMethod.GetParameters(0).ParameterType.IsInstanceOfType(Args) Then
                    oMethod.Invoke(Target, {Args})
                    Return
                End If
            Next
            oType = oType.BaseType
        Loop
    End Sub

    ''' <summary>
    ''' Right-clicks the item's row, expanding its group first, and opens the list's context menu.
    ''' </summary>
    Public Sub OpenContextMenu(List As JALVANO.GroupListBox, Item As JALVANO.IGroupItem)
        Dim oGroup As JALVANO.IGroup = List.Groups.GroupOf(Item)
        If oGroup IsNot Nothing Then List(oGroup) = True
        Dim oRow As Rectangle = List.GetItemRectangle(Item)
        Raise(List, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, oRow.X + 5, oRow.Y + 5, 0))
        Raise(List.ContextMenuStrip, "OnOpening", New ComponentModel.CancelEventArgs)
    End Sub

    ''' <summary>
    ''' Drops the item on the row of Target (a group or an item), as a drag from elsewhere does.
    ''' </summary>
    Public Sub DropOn(List As JALVANO.GroupListBox, Item As JALVANO.IGroupItem, Target As JALVANO.IGroupItem)
        Dim oGroup As JALVANO.IGroup = List.Groups.GroupOf(Target)
        If oGroup IsNot Nothing Then List(oGroup) = True
        Dim oRow As Rectangle = List.GetItemRectangle(Target)
        Dim oPoint As Point = List.PointToScreen(New Point(oRow.X + 5, oRow.Y + oRow.Height \ 2))
        Dim oData As New DataObject
        oData.SetData(Item.GetType.FullName, Item)
        Raise(List, "OnDragDrop", New DragEventArgs(oData, 0, oPoint.X, oPoint.Y, DragDropEffects.All, DragDropEffects.Copy))
    End Sub

    ''' <summary>
    ''' Answers every message box that opens with the given button, until disposed.
    ''' </summary>
    Public Function AnswerMessageBoxes(Answer As DialogResult) As IDisposable
        Return WhenOpen(Of Form)(Sub(oForm) If oForm.GetType.Name = "MessageBoxForm" Then oForm.DialogResult = Answer)
    End Function

    ''' <summary>
    ''' Hands every open form of type T to Answer, as a user would answer a dialog, until disposed.
    ''' </summary>
    Public Function WhenOpen(Of T As Form)(Answer As Action(Of T)) As IDisposable
        Dim oTimer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler oTimer.Tick, Sub()
                                    For Each oForm As T In Application.OpenForms.OfType(Of T).ToArray
                                        If oForm.Visible Then Answer(oForm)
                                    Next
                                End Sub
        oTimer.Start()
        Return oTimer
    End Function

    ''' <summary>
    ''' Answers the file dialog by typing the path into its file name box and pressing Open.
    ''' </summary>
    Public Function AnswerFileDialog(Dialog As FileDialog, FilePath As String) As IDisposable
        Dim oFlags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim oName As ComboBox = DirectCast(GetType(FileDialog).GetField("fileNameComboBox", oFlags).GetValue(Dialog), ComboBox)
        Dim oOpen As Button = DirectCast(GetType(FileDialog).GetField("openSaveButton", oFlags).GetValue(Dialog), Button)
        Return WhenOpen(Of Form)(Sub(oForm)
                                     If oOpen.FindForm Is oForm Then
                                         oName.Text = FilePath
                                         oOpen.PerformClick()
                                     End If
                                 End Sub)
    End Function

    ''' <summary>
    ''' Renames an item in place: starts the edit, types the name and presses Enter.
    ''' </summary>
    Public Sub RenameInPlace(List As JALVANO.GroupListBox, NewName As String)
        Dim oBox As TextBox = List.Controls.OfType(Of TextBox).Single
        Assert.True(oBox.Visible)
        oBox.Text = NewName
        Raise(oBox, "OnPreviewKeyDown", New PreviewKeyDownEventArgs(Keys.Enter))
    End Sub

    ''' <summary>
    ''' Clicks into the text box, then types the text key by key into the control that has the focus
    ''' then, over what it holds.
    ''' </summary>
    Public Sub TypeInto(Box As JALVANO.NiceTextBox, Text As String)
        Raise(Box, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
        Pump(50)
        Dim oInner As TextBox = Box.Controls.OfType(Of TextBox).Single
        Assert.True(oInner.Focused, "the text box has no focus")
        oInner.SelectAll()
        For Each cKey As Char In Text
            Dim oPress As New KeyPressEventArgs(cKey)
            Raise(oInner, "OnKeyPress", oPress)
            If Not oPress.Handled Then oInner.SelectedText = cKey
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Presses, drags and releases the left button on a control, as a user draws with the mouse.
    ''' </summary>
    Public Sub Drag(Target As Control, From As Point, [To] As Point)
        Raise(Target, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, From.X, From.Y, 0))
        Raise(Target, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, [To].X, [To].Y, 0))
        Raise(Target, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, [To].X, [To].Y, 0))
    End Sub

    ''' <summary>
    ''' Runs the test on the UI thread with the main form started, and closes it afterwards.
    ''' </summary>
    Public Sub WithMain(Test As Action(Of JALVANO.frmMDIMain))
        OnUI(Sub()
                 Dim oMain As JALVANO.frmMDIMain = StartMain()
                 Try
                     Test(oMain)
                 Finally
                     CloseMain(oMain)
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' Closes the main form, answering No to every save prompt.
    ''' </summary>
    Public Sub CloseMain(Main As JALVANO.frmMDIMain)
        Using AnswerMessageBoxes(DialogResult.No)
            Main.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Opens a new wave of the given type through File > New Waveform and returns its editor.
    ''' </summary>
    Public Function NewWave(Main As JALVANO.frmMDIMain, TypeName As String) As JALVANO.frmWaveEdit
        Main.tsiNewWaveformMain.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = TypeName).PerformClick()
        Pump(50)
        Return WaveEditor(Main)
    End Function

    ''' <summary>
    ''' The open wave editor of the main form.
    ''' </summary>
    Public Function WaveEditor(Main As JALVANO.frmMDIMain) As JALVANO.frmWaveEdit
        Return Main.MdiChildren.OfType(Of JALVANO.frmWaveEdit).Last
    End Function

    ''' <summary>
    ''' Starts the main form as the program does and waits for its start-up tick to fill the
    ''' library panel.
    ''' </summary>
    Public Function StartMain() As JALVANO.frmMDIMain
        Dim oMain As New JALVANO.frmMDIMain
        oMain.Show()
        Dim oEnd As Date = Date.Now.AddSeconds(20)
        While oMain.glLibrary.Groups.Count = 0 AndAlso Date.Now < oEnd
            Pump(50)
        End While
        Return oMain
    End Function
End Module
