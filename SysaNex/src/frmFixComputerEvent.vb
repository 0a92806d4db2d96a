' A dialog that loads one computer event's possible handling actions, shows each as a radio button
' with a wrapped description, and applies the chosen action to every event id it was given. Both
' loading and handling start on the BackgroundWorker BW, which shows a wait form and marshals the
' real work back onto the UI thread with Invoke; RunWorkerCompleted then closes the wait form.
' Only the first event id decides which options appear, but the selected action type is sent for
' all ids. Each option sits in its own StackPanel, so the code keeps the choice exclusive by hand,
' and the action type is read back from the radio button's name.
Imports LabTech.Interfaces
Imports System.Linq
Imports DevExpress.XtraBars
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Threading
Imports DevExpress.Data
Imports DevExpress.Export
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils.Layout

Public Class frmFixComputerEvent

#Region " Variables & Properties "
    Private _controlCenter As IControlCenter6
    ''' <summary>
    ''' The first id supplies the displayed options; every id in the list is handled.
    ''' </summary>
    Private _eventIds As List(Of Integer)
    Private _computerEventsService As ComputerEventsService
#End Region

#Region " Constructors "
    Public Sub New(ByRef host As IControlCenter,
                   ByVal eventIds As List(Of Integer))
        InitializeComponent()
        ' CType throws InvalidCastException if the host does not also implement IControlCenter6.
        _controlCenter = CType(host, IControlCenter6)
        _computerEventsService = New ComputerEventsService(host)
        _eventIds = eventIds
    End Sub
#End Region

#Region " Form Methods "
    Private Sub frmFixComputerEvent_Load(sender As Object,
                                         e As EventArgs) Handles MyBase.Load
        Icon = My.Resources.favicon
        ' RunWorkerAsync throws InvalidOperationException while the worker is busy, so a second
        ' start is skipped.
        If Not BW.IsBusy Then
            BW.RunWorkerAsync("loadComputerEventDetails")
        End If
    End Sub

#End Region

#Region "Private Methods"
    Private Function GetSelectedActionType() As Integer
        ' Takes the name suffix of the one checked button, so "rbHandling_3" yields "3", converted
        ' implicitly to Integer. Single throws if no button, or more than one, is checked.
        Dim selectedOption = GetAllRadioButtonControls().Single(Function(c) c.Checked).Name.Split("_"c)(1)
        Return selectedOption
    End Function

    ''' <summary>
    ''' Builds one option row of a radio button and a label inside a StackPanel. The button name
    ''' carries the numeric action type that GetSelectedActionType reads back.
    ''' </summary>
    Private Sub CreateActionOption(action As ComputerEventActionDto)
        Dim Type As EventActionType = action.ActionType
        Dim sp As New StackPanel With {.AutoSize = True}
        Dim rb As New RadioButton With {
           .Name = $"rbHandling_{CInt(action.ActionType)}",
            .Size = New Size(25, 25),
            .Checked = action.IsDefault
           }
        ' The handler is attached after Checked is set from IsDefault, so the initial default does
        ' not run the clearing logic.
        AddHandler rb.CheckedChanged, AddressOf Rb_CheckedChanged
        sp.Controls.Add(rb)

        sp.Width = 630
        Dim lbl As New DevExpress.XtraEditors.LabelControl With {
           .Name = $"lbl{Type}"
            }
        lbl.Appearance.Options.UseTextOptions = True
        lbl.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        lbl.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        lbl.Appearance.Options.UseTextOptions = True
        lbl.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        lbl.Text = action.ActionDetails

        lbl.Width = 550
        sp.Controls.Add(lbl)

        ' The caller already runs on the UI thread, so this Invoke runs synchronously.
        Me.Invoke(Sub()
                      Me.stpActionDetails.Controls.Add(sp)
                  End Sub)
    End Sub

    ''' <summary>
    ''' Buttons in different StackPanels are not grouped automatically. This unchecks every other
    ''' button. Each uncheck raises this handler again, but those calls do nothing because
    ''' rb.Checked is False.
    ''' </summary>
    Private Sub Rb_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim rb As RadioButton = DirectCast(sender, RadioButton)
        If rb.Checked Then
            Dim radioButtons = GetAllRadioButtonControls()
            For Each radioButton In radioButtons
                If radioButton.Name <> rb.Name Then
                    radioButton.Checked = False
                End If
            Next
        End If
    End Sub

    Private Sub LoadEventDetails()
        Dim evnt As ComputerEventDto

        Try
            ' An empty id list makes FirstOrDefault pass 0.
            evnt = _computerEventsService.GetComputerEvent(_eventIds.FirstOrDefault())

            If evnt Is Nothing Then
                MsgBox("Event was not found! Please refresh the events page and try again.")
                Return
            End If
        Catch
            Using New CenteredMessageBoxForm(Me)
                MsgBox("An error occurred. Please refresh the events page and try again.", MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
            Return
        End Try

        Try
            For Each action As ComputerEventActionDto In evnt.HandlingActions
                CreateActionOption(action)
            Next
            ' Runs after all rows are added so the panel size fits every option.
            stpActionDetails.Size = stpActionDetails.CalcBestSize

            lbl_Title.Text = If(evnt.Title, "N/A")
            lbl_EventName.Text = evnt.EventTypeName

            ' The details panel becomes visible only once all options and labels were filled
            ' without error.
            PA_EventDetails.Visible = True
        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub
#End Region

#Region "Background Worker"
    ''' <summary>
    ''' The string argument chooses the operation and is echoed into e.Result. Both branches invoke
    ''' their method on the UI thread, so this thread only waits; the 250 ms sleep keeps the wait
    ''' form up briefly. Control.Invoke rethrows UI-thread exceptions here, and they are caught
    ''' below.
    ''' </summary>
    Private Sub BW_DoWork(sender As Object,
                          e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        Dim sData As String = CType((e.Argument), String)
        e.Result = sData

        SSM.ShowWaitForm()
        Try
            Select Case sData
                Case "loadComputerEventDetails"
                    SSM.SetWaitFormCaption("Please Wait")

                    SSM.SetWaitFormDescription("Loading Event Details")
                    stpActionDetails.Invoke(New MethodInvoker(AddressOf LoadEventDetails))
                    Threading.Thread.Sleep(250)
                Case "HandlingComputerEvent"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Handling Event")
                    stpActionDetails.Invoke(New MethodInvoker(AddressOf HandlingComputerEvent))
                    Threading.Thread.Sleep(250)
            End Select
        Catch ex As Exception
            ' The wait form is closed before the message box so the message is not hidden behind
            ' it.
            SSM.CloseWaitForm()
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    Private Sub HandlingComputerEvent()
        ' This call is outside the Try, so an exception from Single reaches the catch in
        ' BW_DoWork.
        Dim selectedType As Integer = GetSelectedActionType()
        Try
            ' One DTO is built per event id, all with the same action type. For example, ids {5,
            ' 9} with type 2 give two DTOs, each with ActionType 2.
            Dim computerEventsToHandle = _eventIds.Select(Function(eid)
                                                              Return New ComputerEventHandleDto() With {
                                                                  .EventId = eid,
                                                                  .EventOptions = New ComputerEventHandleOptionsDto() With
                                                                                {
                                                                                    .EventHandleInfo =
                                                                                        New ComputerEventActionDto() With
                                                                                        {
                                                                                            .ActionType = CType(selectedType, EventActionType)}
                                                                                }
                                                              }
                                                          End Function).ToList()
            _computerEventsService.HandleEvents(computerEventsToHandle)
            ' OK is set only when HandleEvents did not throw; after an error the dialog stays open.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' DoWork may have closed the wait form already after an error, so it is closed only while
    ''' still visible.
    ''' </summary>
    Private Sub BW_RunWorkerCompleted(sender As Object,
                                      e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                                      Handles BW.RunWorkerCompleted
        Try
            Dim sData As String = CType((e.Result), String)
            If SSM.IsSplashFormVisible Then
                SSM.CloseWaitForm()
            End If
        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

#End Region

    Private Sub BBI_HandleEvent_ItemClick(sender As Object,
                                          e As DevExpress.XtraBars.ItemClickEventArgs) _
                                          Handles BBI_HandleEvent.ItemClick
        If Not BW.IsBusy Then
            BW.RunWorkerAsync("HandlingComputerEvent")
        End If
    End Sub

    Private Sub BBI_Cancel_ItemClick(sender As Object,
                                     e As DevExpress.XtraBars.ItemClickEventArgs) _
                                     Handles BBI_Cancel.ItemClick
        ' On a modal dialog, setting DialogResult closes the form.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Flattens the radio buttons of every option row. The result is lazy, so each enumeration
    ''' reflects the current controls.
    ''' </summary>
    Private Function GetAllRadioButtonControls() As IEnumerable(Of RadioButton)
        Return stpActionDetails.Controls.OfType(Of StackPanel)().SelectMany(
            Function(i)
                Return i.Controls.OfType(Of RadioButton)
            End Function)
    End Function
End Class
