' Extends the status bar so that, besides the text panel at index 0, it can host a progress bar
' and a cancel button inside owner-drawn panels. Turning on ShowProgressBar or ShowCancelButton
' adds a panel marked with fixed text and adds the matching child control, and the DrawItem
' handler finds that text to lay the control over the panel's bounds. Callers point setProgressBar
' and setCancelButton at those panel indexes so the panels become owner-drawn. They then call
' ShowProgress, update with SetValues, Increment or ProgressValue, and finish with HideProgress.
' Cancellation is polled: a click sets CancelClicked and disables the button until the flag is
' cleared.
Option Strict On
Option Explicit On 
Imports System.Drawing
Imports System.Windows.Forms
Public Class ProgressStatus
    Inherits System.Windows.Forms.StatusBar
    Private progressPanel, cancelPanel As StatusBarPanel
    Private progressBar As New ProgressBar
    Private WithEvents cancelButton As New Button
    Private m_ShowProgressBar As Boolean = False
    Private m_ShowCancelButton As Boolean = False
    ''' <summary>
    ''' -1 means no panel chosen yet; SetPanelStyle ignores it because its exception is caught.
    ''' </summary>
    Private m_progressBarPanel As Integer = -1
    Private m_cancelButtonPanel As Integer = -1
    Private m_cancelButtonClicked As Boolean = False
    Private m_ParentForm As Form

    Public Sub New()
        MyBase.New()
        Dim pan As New StatusBarPanel
        ' The text panel takes 40% of the bar's width when it is built, so a 200-pixel bar gives
        ' an 80-pixel panel; it stays Panels(0), which SetValues and StatusText use.
        pan.Width = CType(Me.Width * 0.4, Integer)
        Me.Panels.Add(pan)
        progressBar.Hide()
        cancelButton.Hide()
        Me.ShowPanels = True
    End Sub

    Public Sub SetValues(ByVal Text As String, ByVal MaxValue As Integer, ByVal CurValue As Integer)
        Me.Panels(0).Text = Text
        ' Maximum is set before Value so that a CurValue up to the new MaxValue is accepted,
        ' because ProgressBar rejects a Value outside Minimum..Maximum.
        progressBar.Maximum = MaxValue
        progressBar.Value = CurValue
    End Sub
    Public Sub ShowProgress(ByVal ShowCancel As Boolean)
        If m_ShowProgressBar Then
            progressBar.Visible = True
        End If
        If m_ShowCancelButton Then
            cancelButton.Visible = True
            If ShowCancel Then
                cancelButton.Enabled = True
            Else
                cancelButton.Enabled = False
            End If
        End If
        ' Each run starts uncancelled, though the button is enabled only when ShowCancel is True.
        m_cancelButtonClicked = False
        ' Needs the control to already sit in a parent container, or Parent is Nothing here.
        Me.Parent.Refresh()
    End Sub

    Public Sub HideProgress()
        If m_ShowProgressBar Then
            progressBar.Visible = False
        End If
        If m_ShowCancelButton Then
            cancelButton.Visible = False
        End If
        Me.Parent.Refresh()
    End Sub

    Public Sub Increment()
        If m_ShowProgressBar Then
            ' Raising Value past Maximum throws, so callers must keep the increments within
            ' ProgressMax.
            progressBar.Value += 1
        End If
    End Sub

    Public Sub SetParentForm(ByRef ParentForm As Form)
        m_ParentForm = ParentForm
    End Sub

    Public Property ProgressValue() As Integer
        Get
            Return progressBar.Value
        End Get
        Set(ByVal Value As Integer)
            progressBar.Value = Value
        End Set
    End Property
    Public Property ProgressMax() As Integer
        Get
            Return progressBar.Maximum
        End Get
        Set(ByVal Value As Integer)
            ' Negative values are ignored and the old Maximum stays.
            If Value >= 0 Then progressBar.Maximum = Value
        End Set
    End Property
    Public Property ProgressMin() As Integer
        Get
            Return progressBar.Minimum
        End Get
        Set(ByVal Value As Integer)
            If Value >= 0 Then progressBar.Minimum = Value
        End Set
    End Property

    Public Property ShowCancelButton() As Boolean
        Get
            Return m_ShowCancelButton
        End Get
        Set(ByVal Value As Boolean)
            m_ShowCancelButton = Value
            ' The panel and control are made only the first time; setting the property to False
            ' later keeps them and only stops Show/HideProgress from toggling the button.
            If m_ShowCancelButton And cancelPanel Is Nothing Then
                cancelPanel = New StatusBarPanel
                cancelPanel.BorderStyle = StatusBarPanelBorderStyle.None
                ' This marker text is how Reposition recognises the panel.
                cancelPanel.Text = "cancel"
                Me.Panels.Add(cancelPanel)
                cancelButton.FlatStyle = FlatStyle.Popup
                Me.Controls.Add(cancelButton)
                ' Uses whatever index setCancelButton has stored; at the default -1 nothing
                ' changes.
                SetPanelStyle(m_cancelButtonPanel)
            End If
        End Set
    End Property

    Public Property ShowProgressBar() As Boolean
        Get
            Return m_ShowProgressBar
        End Get
        Set(ByVal Value As Boolean)
            m_ShowProgressBar = Value
            If m_ShowProgressBar And progressPanel Is Nothing Then
                progressPanel = New StatusBarPanel
                ' Spring makes this panel take up the bar's leftover width.
                progressPanel.AutoSize = StatusBarPanelAutoSize.Spring
                progressPanel.BorderStyle = StatusBarPanelBorderStyle.None
                progressPanel.Text = "progress"
                Me.Panels.Add(progressPanel)
                progressBar.Hide()
                Me.Controls.Add(progressBar)
                SetPanelStyle(m_progressBarPanel)
            End If
        End Set
    End Property

    Public Property setProgressBar() As Integer
        Get
            Return m_progressBarPanel
        End Get
        Set(ByVal Value As Integer)
            ' Must be the index of the panel added by ShowProgressBar, because only owner-drawn
            ' panels raise DrawItem and get the bar laid over them.
            m_progressBarPanel = Value
            SetPanelStyle(m_progressBarPanel)

        End Set
    End Property

    Public Property setCancelButton() As Integer
        Get
            Return m_cancelButtonPanel
        End Get
        Set(ByVal Value As Integer)
            m_cancelButtonPanel = Value
            SetPanelStyle(m_cancelButtonPanel)

        End Set
    End Property

    Public Property CancelClicked() As Boolean
        Get
            Return m_cancelButtonClicked
        End Get
        Set(ByVal Value As Boolean)
            m_cancelButtonClicked = Value
            ' Clearing the flag re-enables the button when it is in use, so a run can be cancelled
            ' again.
            If Not m_cancelButtonClicked And m_ShowCancelButton Then
                cancelButton.Enabled = True
            End If
        End Set
    End Property

    Public Property StatusText() As String
        Get
            If Not Me.Panels(0) Is Nothing Then
                Return Me.Panels(0).Text
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            If Not Me.Panels(0) Is Nothing Then
                Me.Panels(0).Text = Value
            End If
        End Set
    End Property

    Public ReadOnly Property ParentForm() As Form
        Get
            Return m_ParentForm
        End Get
    End Property

    Private Sub Reposition(ByVal sender As Object, ByVal sbdevent As System.Windows.Forms.StatusBarDrawItemEventArgs) Handles MyBase.DrawItem
        ' Panels are matched by their marker text, not by index, so the stored indexes only choose
        ' which panels are owner-drawn.
        If sbdevent.Panel.Text = "progress" Then
            progressBar.Location = New Point(sbdevent.Bounds.X, sbdevent.Bounds.Y)
            progressBar.Size = New Size(sbdevent.Bounds.Width, sbdevent.Bounds.Height)
        ElseIf sbdevent.Panel.Text = "cancel" Then
            cancelButton.Location = New Point(sbdevent.Bounds.X, sbdevent.Bounds.Y)
            cancelButton.Size = New Size(sbdevent.Bounds.Width, sbdevent.Bounds.Height)
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cancelButton.Click
        ' Repeated clicks after the first leave the state unchanged.
        If Not m_cancelButtonClicked Then
            m_cancelButtonClicked = True
            cancelButton.Enabled = False
        End If
    End Sub

    Private Sub SetPanelStyle(ByVal PanelIndex As Integer)

        ' An index outside Panels throws, and the empty Catch turns that into no change.
        Try
            Me.Panels(PanelIndex).Style = StatusBarPanelStyle.OwnerDraw
        Catch ex As Exception

        End Try
    End Sub

End Class
