Imports galrarix.soltetia.CoreStd

''' <summary>
''' Windows Forms window that hosts a WPF control through an ElementHost, with the same OK and
''' Cancel handling as FrmContainer when the hosted control implements IContainable.
''' </summary>
Public Class FrmContainerWpf

    ''' <summary>
    ''' The hosted WPF element. The button handlers read it to decide whether closing needs the
    ''' element's consent. Assign it through InnerControl, because that setter also places it in
    ''' ElementHost1 and applies its settings.
    ''' </summary>
    Private m_InnerControl As System.Windows.UIElement

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' OK does nothing for an element that is not IContainable. For an IContainable element,
        ' the window closes with DialogResult OK only when PerformOK returns True; a False return
        ' keeps the window open.
        If TypeOf m_InnerControl Is IContainable Then
            If DirectCast(m_InnerControl, IContainable).PerformOK Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel is the reverse of OK. An IContainable element can veto closing by returning False
        ' from PerformClosing, while any other element lets the window close with Cancel at once.
        If TypeOf m_InnerControl Is IContainable Then
            If DirectCast(m_InnerControl, IContainable).PerformClosing Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' A sizable window (_IsSizable True) gets a sizable border; otherwise a fixed dialog. A WPF
    ''' control with a set Width and Height gives the window its size, plus the button row.
    ''' </summary>
    Public Sub New(ByVal _ctrl As System.Windows.UIElement, ByVal _IsSizable As Boolean)
        InitializeComponent()
        ' Without _IsSizable, the border and maximize box set by InitializeComponent stay
        ' unchanged.
        If _IsSizable Then
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            Me.MaximizeBox = True
        End If
        Dim fe = TryCast(_ctrl, System.Windows.FrameworkElement)
        ' WPF leaves Width and Height as NaN when they are not set, so only explicit sizes resize
        ' the window. Example: a 400 x 300 element gives a client area of 406 x 340.
        If fe IsNot Nothing AndAlso Not Double.IsNaN(fe.Width) AndAlso Not Double.IsNaN(fe.Height) Then
            Me.ClientSize = New Size(CInt(fe.Width) + 6, CInt(fe.Height) + 40)
        End If
        ' Assigning through the property rather than the field is what hosts the element and
        ' applies its IContainable settings.
        Me.InnerControl = _ctrl
    End Sub

    Public Property InnerControl() As System.Windows.UIElement
        Get
            Return m_InnerControl
        End Get
        Set(ByVal value As System.Windows.UIElement)
            m_InnerControl = value
            Me.ElementHost1.Child = m_InnerControl

            ' The element's settings are read once, at assignment, so later changes to its
            ' Properties do not reach the window.
            If TypeOf m_InnerControl Is IContainable Then
                Dim obj = DirectCast(m_InnerControl, IContainable)
                Me.BackColor = obj.Properties.BackColor
                Me.Text = obj.Properties.Title

                ' This runs before the CancelButtonText check, so a non-empty CancelButtonText
                ' still replaces "Fermer".
                If obj.Properties.AffichageBoutonFermer Then
                    Me.OK_Button.Visible = False
                    Me.Cancel_Button.Text = "Fermer"
                End If

                ' With AcceptButton cleared, pressing Enter in the window no longer clicks OK.
                If obj.Properties.NoAcceptBouton Then
                    Me.AcceptButton = Nothing
                End If

                If obj.Properties.ShowInTaskBar.HasValue Then
                    Me.ShowInTaskbar = obj.Properties.ShowInTaskBar.Value
                End If

                If Not String.IsNullOrEmpty(obj.Properties.AcceptButtonText) Then
                    Me.OK_Button.Text = obj.Properties.AcceptButtonText
                End If

                If Not String.IsNullOrEmpty(obj.Properties.CancelButtonText) Then
                    Me.Cancel_Button.Text = obj.Properties.CancelButtonText
                End If

                ' From here on, the element can lock or unlock the window's exits by raising
                ' AutoriseFermeture.
                AddHandler obj.CustomEvents.AutoriseFermeture, AddressOf child_AutoriseFermeture
            End If
        End Set
    End Property

    ''' <summary>
    ''' With etat False, both buttons and the title bar's control box are disabled, so the user
    ''' cannot leave the window until the element raises the event again with True.
    ''' </summary>
    Private Sub child_AutoriseFermeture(ByVal etat As Boolean)
        Me.OK_Button.Enabled = etat
        Me.Cancel_Button.Enabled = etat
        Me.ControlBox = etat
    End Sub
End Class
