' The wizard the import settings form is built on: a control that shows one step at a time with
' Back, Next, Finish, Cancel, Help and Eula buttons, and the log control the log forms write to.
Imports System.ComponentModel

Namespace Global.WizardBase

    Public Class GenericCancelEventArgs(Of T)
        Inherits CancelEventArgs
        Public ReadOnly Value As T
        Public Sub New(ByVal value As T)
            Me.Value = value
        End Sub
    End Class

    Public Class WizardStep
        Inherits Panel
        Public Property Title As String = ""
        Public Property Subtitle As String = ""
        Public Property Icon As Image
    End Class

    Public Class StartStep
        Inherits WizardStep
    End Class

    Public Class IntermediateStep
        Inherits WizardStep
    End Class

    Public Class FinishStep
        Inherits WizardStep
    End Class

    ''' <summary>
    ''' Shows the steps of WizardSteps one at a time. Next moves on unless a NextButtonClick handler
    ''' cancels; on the last step the Next button is Finish.
    ''' </summary>
    Public Class WizardControl
        Inherits UserControl

        Public ReadOnly WizardSteps As New List(Of WizardStep)
        Private ReadOnly stepHost As New Panel With {.Dock = DockStyle.Fill}
        Private ReadOnly buttonBar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
        Public ReadOnly CancelButton As New Button With {.Name = "CancelButton", .Text = "Cancel"}
        Public ReadOnly NextButton As New Button With {.Name = "NextButton", .Text = "Next >"}
        Public ReadOnly BackButton As New Button With {.Name = "BackButton", .Text = "< Back"}
        Public ReadOnly HelpButton As New Button With {.Name = "HelpButton", .Text = "Help"}
        Public ReadOnly EulaButton As New Button With {.Name = "EulaButton", .Text = "EULA"}
        Private m_index As Integer = -1

        Public Event NextButtonClick As EventHandler(Of GenericCancelEventArgs(Of WizardControl))
        Public Event BackButtonClick As EventHandler(Of CancelEventArgs)
        Public Event FinishButtonClick As EventHandler
        Public Event CancelButtonClick As EventHandler
        Public Event HelpButtonClick As EventHandler

        Public Sub New()
            buttonBar.Controls.AddRange(New Control() {CancelButton, NextButton, BackButton, HelpButton, EulaButton})
            ' Each button keeps at least the size its caption needs when the form scales.
            For Each b As Button In buttonBar.Controls
                b.AutoSize = True
            Next
            Controls.Add(stepHost)
            Controls.Add(buttonBar)
            AddHandler NextButton.Click, AddressOf OnNext
            AddHandler BackButton.Click, AddressOf OnBack
            AddHandler CancelButton.Click, Sub(s, e) RaiseEvent CancelButtonClick(Me, EventArgs.Empty)
            AddHandler HelpButton.Click, Sub(s, e) RaiseEvent HelpButtonClick(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            If m_index < 0 AndAlso WizardSteps.Count > 0 Then ShowStep(0)
        End Sub

        Private Sub ShowStep(ByVal index As Integer)
            m_index = index
            stepHost.Controls.Clear()
            Dim s As WizardStep = WizardSteps(index)
            s.Dock = DockStyle.Fill
            stepHost.Controls.Add(s)
            BackButton.Enabled = index > 0
            NextButton.Text = If(index = WizardSteps.Count - 1, "Finish", "Next >")
        End Sub

        Private Sub OnNext(ByVal sender As Object, ByVal e As EventArgs)
            If m_index = WizardSteps.Count - 1 Then
                RaiseEvent FinishButtonClick(Me, EventArgs.Empty)
                Return
            End If
            Dim args As New GenericCancelEventArgs(Of WizardControl)(Me)
            RaiseEvent NextButtonClick(Me, args)
            If Not args.Cancel AndAlso Not IsDisposed Then ShowStep(m_index + 1)
        End Sub

        Private Sub OnBack(ByVal sender As Object, ByVal e As EventArgs)
            Dim args As New CancelEventArgs()
            RaiseEvent BackButtonClick(Me, args)
            If Not args.Cancel AndAlso m_index > 0 Then ShowStep(m_index - 1)
        End Sub

        Public Property NextButtonEnabled As Boolean
            Get
                Return NextButton.Enabled
            End Get
            Set(ByVal value As Boolean)
                NextButton.Enabled = value
            End Set
        End Property
        Public Property NextButtonVisible As Boolean
            Get
                Return NextButton.Visible
            End Get
            Set(ByVal value As Boolean)
                NextButton.Visible = value
            End Set
        End Property
        Public Property BackButtonEnabled As Boolean
            Get
                Return BackButton.Enabled
            End Get
            Set(ByVal value As Boolean)
                BackButton.Enabled = value
            End Set
        End Property
        Public Property BackButtonVisible As Boolean
            Get
                Return BackButton.Visible
            End Get
            Set(ByVal value As Boolean)
                BackButton.Visible = value
            End Set
        End Property
        Public Property CancelButtonEnabled As Boolean
            Get
                Return CancelButton.Enabled
            End Get
            Set(ByVal value As Boolean)
                CancelButton.Enabled = value
            End Set
        End Property
        Public Property CancelButtonVisible As Boolean
            Get
                Return CancelButton.Visible
            End Get
            Set(ByVal value As Boolean)
                CancelButton.Visible = value
            End Set
        End Property
        Public Property HelpButtonEnabled As Boolean
            Get
                Return HelpButton.Enabled
            End Get
            Set(ByVal value As Boolean)
                HelpButton.Enabled = value
            End Set
        End Property
        Public Property HelpButtonVisible As Boolean
            Get
                Return HelpButton.Visible
            End Get
            Set(ByVal value As Boolean)
                HelpButton.Visible = value
            End Set
        End Property
        Public Property EulaButtonEnabled As Boolean
            Get
                Return EulaButton.Enabled
            End Get
            Set(ByVal value As Boolean)
                EulaButton.Enabled = value
            End Set
        End Property
        Public Property EulaButtonVisible As Boolean
            Get
                Return EulaButton.Visible
            End Get
            Set(ByVal value As Boolean)
                EulaButton.Visible = value
            End Set
        End Property
        Public Property EulaButtonText As String
            Get
                Return EulaButton.Text
            End Get
            Set(ByVal value As String)
                EulaButton.Text = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The log of an export or import: RTF text appended as the work goes, a progress bar, and Save
    ''' and Close buttons. With m_bAutoSave the log is saved to m_sLogFilename when it is closed.
    ''' </summary>
    Public Class CtrlLogForm
        Inherits UserControl

        Public m_sLogFilename As String = ""
        Public m_bAutoSave As Boolean
        Public ReadOnly logRichTextBox As New RichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True}
        Public ReadOnly ProgressBar_elem As New ProgressBar With {.Dock = DockStyle.Bottom, .Step = 1, .Visible = False}
        Public ReadOnly saveLogButton As New Button With {.Name = "saveLogButton", .Text = "Save log", .Enabled = False}
        Public ReadOnly closeButton As New Button With {.Name = "closeButton", .Text = "Close", .Enabled = False}

        Public Sub New()
            Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
            bar.Controls.AddRange(New Control() {closeButton, saveLogButton})
            Controls.Add(logRichTextBox)
            Controls.Add(ProgressBar_elem)
            Controls.Add(bar)
            AddHandler saveLogButton.Click, Sub(s, e) SaveLog()
            AddHandler closeButton.Click, AddressOf CloseParent
        End Sub

        ''' <summary>Appends RTF body text (control words such as \b and \par) to the log.</summary>
        Public Sub AppendRtf(ByVal text As String)
            logRichTextBox.Select(logRichTextBox.TextLength, 0)
            logRichTextBox.SelectedRtf = "{\rtf1\ansi{\colortbl;\red0\green0\blue0;\red255\green0\blue0;}" & text & "}"
            Application.DoEvents()
        End Sub

        Public Sub SaveLog()
            If Not String.IsNullOrEmpty(m_sLogFilename) Then logRichTextBox.SaveFile(m_sLogFilename)
        End Sub

        Private Sub CloseParent(ByVal sender As Object, ByVal e As EventArgs)
            If m_bAutoSave Then SaveLog()
            FindForm()?.Close()
        End Sub
    End Class

End Namespace
