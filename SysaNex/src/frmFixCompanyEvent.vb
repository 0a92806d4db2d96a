' Shows one inventory event fetched through ClientEventsService, builds a radio-button option for
' each of its handling actions, and submits the chosen action together with the text in
' teActionDetails. Loading and handling are both started by passing a command string to the BW
' worker. BW_DoWork shows the wait form and then uses Invoke to run the real method back on the UI
' thread, so the service calls run there while the wait form is up. BW_RunWorkerCompleted closes
' the wait form. Each radio button carries its action type in its name, and that name is read back
' when the event is handled.
Imports System.ComponentModel
Imports System.Net.Http
Imports System.Threading
Imports System.Web
Imports DevExpress.Utils.Layout
Imports DevExpress.XtraEditors
Imports LabTech.Interfaces
Imports Newtonsoft.Json

Public Class frmFixCompanyEvent

    'Connection variables
    Dim objHost As IControlCenter6
    Private _ACCESSURL As String
    Private _APIKEY As String

    ''' <summary>
    ''' Identifies the event that is both loaded and handled; it is set once in the constructor.
    ''' </summary>
    Private _eventId As Integer

    Private _clientEventsService As ClientEventsService

    Public Sub New(ByRef host As IControlCenter, ACCESSURL As String, APIKEY As String, eventId As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' CType throws InvalidCastException if the host does not also implement IControlCenter6.
        objHost = CType(host, IControlCenter6)


        'Set up client event serivice
        _clientEventsService = New ClientEventsService(host, ACCESSURL, APIKEY)

        ' Add any initialization after the InitializeComponent() call.
        Me._ACCESSURL = ACCESSURL
        Me._APIKEY = APIKEY
        Me._eventId = eventId

    End Sub

    Private Sub frmFixCompanyEvent_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Set the icon
        Me.Icon = My.Resources.favicon

        ' RunWorkerAsync throws InvalidOperationException while the worker is busy, so this guard
        ' prevents a second start.
        If Not BW.IsBusy Then
            BW.RunWorkerAsync("loadEventDetails")
        End If
    End Sub

    ''' <summary>
    ''' Throws if no radio button is checked or more than one is, because Single requires exactly
    ''' one match.
    ''' </summary>
    Private Function GetSelectedActionType() As Integer
        Dim controls As IEnumerable(Of RadioButton) = GetAllRadioButtonControls()
        ' Names follow the pattern built in CreateActionOption: splitting "rbHandling_3" on the
        ' underscore and taking index 1 gives 3.
        Return CInt(controls.Single(Function(c) c.Checked).Name.Split("_"c)(1))
    End Function

    Private Sub CreateActionOption(ByVal action As InventoryEventActionDto)

        Dim actionType As EventActionType = action.ActionType

        'Container Layout (StackPanel)
        Dim layoutStack As New StackPanel() With {.AutoSize = True}

        'Get the action control for the event
        'Checkbox Container
        Dim rb = New RadioButton() With {.Name = $"rbHandling_{CInt(action.ActionType)}", .Size = New System.Drawing.Size(25, 25), .Checked = action.IsDefault}
        ' Each radio button sits in its own StackPanel, so WinForms does not group them
        ' automatically; this handler makes them mutually exclusive instead.
        AddHandler rb.CheckedChanged, AddressOf Rb_CheckedChanged

        'Add the checkbox to the button
        layoutStack.Controls.Add(rb)
        layoutStack.Width = 630


        'Create label for action description
        Dim lblCategoryDescription As New LabelControl With {
            .Name = $"lbl{actionType}"
        }
        lblCategoryDescription.Appearance.Options.UseTextOptions = True
        lblCategoryDescription.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        lblCategoryDescription.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        lblCategoryDescription.Appearance.Options.UseTextOptions = True
        lblCategoryDescription.AutoSizeMode = LabelAutoSizeMode.Vertical
        lblCategoryDescription.Text = action.ActionDescription
        lblCategoryDescription.Width = 550
        layoutStack.Controls.Add(lblCategoryDescription)

        ' When called from loadEventDetails this is already on the UI thread, so Invoke runs the
        ' add synchronously.
        Me.Invoke(Sub() Me.stpActionDetails.Controls.Add(layoutStack))
    End Sub

    Private Sub Rb_CheckedChanged(sender As Object, e As EventArgs)
        Dim rb As RadioButton = CType(sender, RadioButton)
        ' Unchecking the other buttons raises their CheckedChanged too, but with Checked False, so
        ' the loop does not recurse.
        If rb.Checked Then
            'Loop throug the radio button and uncheck the other ones
            Dim controls As IEnumerable(Of RadioButton) = GetAllRadioButtonControls()
            For Each control As RadioButton In controls
                If control.Name <> rb.Name Then
                    control.Checked = False
                End If
            Next
        End If
    End Sub

    Private Sub loadEventDetails()
        Dim eventDetails As InventoryEventDto
        Try
            eventDetails = _clientEventsService.GetEvent(_eventId)

            ' Returning here leaves PA_EventDetails hidden, so the form shows no details.
            If eventDetails Is Nothing Then
                MsgBox("Event was not found! Please refresh the events page and try again.")
                Return
            End If
        Catch ex As Exception
            Using frmMsg As New CenteredMessageBoxForm(Me)
                MsgBox("An error occurred. Please refresh the events page and try again.", MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
            Return
        End Try
        Try
            ' If there are no handling actions, no radio buttons are created and a later handle
            ' attempt fails in GetSelectedActionType.
            For Each action In eventDetails.HandlingActions
                CreateActionOption(action)
            Next

            ' Resizes only after every option has been added, so the size covers all of them.
            Me.stpActionDetails.Size = Me.stpActionDetails.CalcBestSize()

            'Set event information
            lbl_Title.Text = If(eventDetails.Title, "N/A")

            lblSourceName.Text = If(eventDetails.RmmItemName, "N/A")

            lblDestinationName.Text = If(eventDetails.BridaTixItemName, "N/A")

            lbl_EventName.Text = eventDetails.EventTypeName

            ' The panel is revealed only after every field has been filled without error.
            PA_EventDetails.Visible = True
        Catch ex As Exception
            Using frmMsg As New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    Private Sub BW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        'Take the value passed as an argument 
        Dim function_name As String = e.Argument

        'Set return value
        e.Result = function_name

        'Looking for function_name in Select Statement                                
        Me.SSM.ShowWaitForm()
        Try
            Select Case function_name
                Case "loadEventDetails"
                    Me.SSM.SetWaitFormCaption("Please Wait")
                    Me.SSM.SetWaitFormDescription("Loading Event Details")
                    ' Invoke blocks the worker thread until loadEventDetails finishes on the UI
                    ' thread; the short sleep that follows delays completion.
                    Me.stpActionDetails.Invoke(New MethodInvoker(AddressOf loadEventDetails))
                    Thread.Sleep(250)
                Case "handlingEvent"
                    Me.SSM.SetWaitFormCaption("Please Wait")
                    Me.SSM.SetWaitFormDescription("Handling Event")
                    ' Exceptions thrown outside handlingEvent's own Try, such as those from
                    ' GetSelectedActionType, come back through Invoke and are caught below.
                    Me.stpActionDetails.Invoke(New MethodInvoker(AddressOf handlingEvent))
                    Thread.Sleep(250)

            End Select
        Catch ex As Exception
            ' Closes the wait form before showing the message; BW_RunWorkerCompleted checks
            ' visibility so it does not close the form a second time.
            Me.SSM.CloseWaitForm()
            Using frmMsg As New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    Private Sub handlingEvent()
        'Get the Type of Action
        Dim selectedActioonType As Integer = GetSelectedActionType()

        Try
            ' The free text from teActionDetails is sent with the selected action type.
            _clientEventsService.HandleEvent(_eventId, selectedActioonType, teActionDetails.Text)

            'Close the Form with success
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            Using frmMsg As New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    'When Worker Completed its tast 
    Private Sub BW_RunWorkerCompleted(sender As Object,
                                 e As RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        Try
            Dim function_name As String = e.Result
            ' Skips closing when the DoWork error path has already closed the wait form.
            If Me.SSM.IsSplashFormVisible Then
                Me.SSM.CloseWaitForm()
            End If
        Catch ex As Exception
            Using frmMsg As New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' The worker's busy check also stops repeated clicks from submitting while a load or submit is
    ''' running.
    ''' </summary>
    Private Sub BBI_HandleEvent_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_HandleEvent.ItemClick
        If Not BW.IsBusy Then
            BW.RunWorkerAsync("handlingEvent")
        End If
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the form when it is shown modally.
    ''' </summary>
    Private Sub BBI_Cancel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Cancel.ItemClick
        'Close the Form
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Function GetAllRadioButtonControls() As IEnumerable(Of RadioButton)
        ' Searches only one level down: radio buttons directly inside StackPanels that are direct
        ' children of stpActionDetails, which matches how CreateActionOption nests them.
        Return stpActionDetails.Controls.OfType(Of StackPanel).SelectMany(Function(s) s.Controls.OfType(Of RadioButton))
    End Function

End Class
