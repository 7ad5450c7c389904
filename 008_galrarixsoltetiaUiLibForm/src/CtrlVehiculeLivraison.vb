' Lets a host container view and edit a VehiculeLivraison through the IContainable contract.
' ShowVehiculeLivraison copies the current object into the text boxes and checkbox, and
' updateVehiculeLivraison copies them back. PerformOK only validates, requiring a non-empty label.
' CurrentVehiculeLivraison must be set before ShowVehiculeLivraison is called.
Imports System.ComponentModel

Imports galrarix.soltetia.CoreStd

Public Class CtrlVehiculeLivraison
    Implements IContainable


    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub
#Region ":: interface IContainable"

    ''' <summary>
    ''' A single instance, returned on every read of CustomEvents, so all host subscribers share the
    ''' same events object.
    ''' </summary>
    Dim myEvents As ContainableEvents = New ContainableEvents

    Private m_CurrentVehiculeLivraison As VehiculeLivraison

    Public Property CurrentVehiculeLivraison As VehiculeLivraison
        Get
            Return Me.m_CurrentVehiculeLivraison
        End Get
        Set(value As VehiculeLivraison)
            Me.m_CurrentVehiculeLivraison = value
        End Set
    End Property

    ''' <summary>
    ''' Writes nothing back to the object; updateVehiculeLivraison must be called separately to save
    ''' the fields.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        If Me.checkValues Then
            PerformOK = True
        Else
            PerformOK = False
        End If


    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function


    ''' <summary>
    ''' Builds a new ContainableProperties on each read, so changes a caller makes to the returned
    ''' object are not kept.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Properties = New ContainableProperties
            Properties.Title = "Gestion Vehicule Livraison "
            Properties.BackColor = Color.Transparent
            Properties.NoAcceptBouton = True
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property

#End Region


    Public Function checkValues() As Boolean
        checkValues = True
        ' And, unlike AndAlso, runs every check, so each one can set its own error marker.
        checkValues = checkValues And Me.CheckLibelle
    End Function

    Public Function CheckLibelle() As Boolean

        ' Only the exact empty string fails, so a label of spaces is accepted.
        If Me.txtLibelle.Text <> "" Then
            Return True
        Else
            Me.ErrorProvider1.SetError(Me.txtLibelle, "Le libellé est obligatoire")
            Return False
        End If

    End Function

    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        ' Clears the validation error as soon as the user edits the label.
        Me.ErrorProvider1.SetError(Me.txtLibelle, String.Empty)
    End Sub

    Public Sub PerformLoad()

    End Sub

    Public Sub ShowVehiculeLivraison()

        If m_CurrentVehiculeLivraison Is Nothing Then
            Throw New NullReferenceException("Aucun Vehicule Livraison assignée au control de gestion")
        End If

        Me.txtId.Text = Me.m_CurrentVehiculeLivraison.id
        Me.txtLibelle.Text = Me.m_CurrentVehiculeLivraison.Libelle
        Me.txtImmat.Text = Me.m_CurrentVehiculeLivraison.Immatriculation
        Me.txtRemarque.Text = Me.m_CurrentVehiculeLivraison.Remarque
        Me.ChkEnFonction.Checked = Me.m_CurrentVehiculeLivraison.EnFonction

    End Sub

    Public Sub updateVehiculeLivraison()

        ' After this line CurrentVehiculeLivraison is never Nothing.
        If m_CurrentVehiculeLivraison Is Nothing Then m_CurrentVehiculeLivraison = New VehiculeLivraison

        ' Empty text gives id 0. Text that is not a number, or is outside the Short range such as
        ' "40000", makes CType throw.
        If Me.txtId.Text <> "" Then : m_CurrentVehiculeLivraison.id = CType(Me.txtId.Text, Short)
        Else : m_CurrentVehiculeLivraison.id = 0
        End If

        m_CurrentVehiculeLivraison.Libelle = Me.txtLibelle.Text
        m_CurrentVehiculeLivraison.Immatriculation = Me.txtImmat.Text
        m_CurrentVehiculeLivraison.Remarque = Me.txtRemarque.Text
        m_CurrentVehiculeLivraison.EnFonction = Me.ChkEnFonction.Checked

    End Sub

    Public Sub DesactiveChampsId()
        ' Locks the id shown by ShowVehiculeLivraison, so updateVehiculeLivraison writes that same
        ' id back.
        Me.txtId.Enabled = False
    End Sub

End Class
