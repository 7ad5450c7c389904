' A user control that fills its combo box, Cbo, with delivery vehicles and re-raises the combo's
' SelectedIndexChanged as VehiculeLivraisonSelected. ShowVehiculeLivraisons fetches the list
' through the service only if none is held yet. It keeps the plain list in m_VehiculeLivraisons
' and shows a second list that may start with an "Aucun" entry. The selection helpers then work on
' the combo's items, so they can return or select that entry.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

''' <summary>
''' Double-clicking the control in the designer creates a handler for this event.
''' </summary>
<DefaultEvent("VehiculeLivraisonSelected")>
Public Class CboVehiculeLivraison

    Public Event VehiculeLivraisonSelected As EventHandler

    ''' <summary>
    ''' Fires on every index change, including SelectFirst, Unselect and the property setters, not
    ''' only on user picks.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent VehiculeLivraisonSelected(Me, EventArgs.Empty)
    End Sub

#Region "Control Properties"
    <Browsable(True)>
    <DefaultValue(ComboBoxStyle.DropDownList)>
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property
#End Region


    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property VehiculeLivraisons() As CoreStd.VehiculeLivraisonList
        Get
            Return m_VehiculeLivraisons
        End Get
        Set(ByVal value As CoreStd.VehiculeLivraisonList)
            m_VehiculeLivraisons = value
        End Set
    End Property


    ' Ajoute l'élément "aucun" en  debut de liste
    Private Sub AddElementAucun(ByVal lst As CoreStd.VehiculeLivraisonList)
        ' The flag is read only when the list is shown, so changing ShowElementAucun affects the
        ' next ShowVehiculeLivraisons call.
        If m_ShowElementAucun Then
            Dim vehiculeLivraison As New CoreStd.VehiculeLivraison
            vehiculeLivraison.Libelle = "Aucun"
            lst.Insert(0, vehiculeLivraison)
        End If
    End Sub

    Private m_VehiculeLivraisons As VehiculeLivraisonList
    ' affiche l'élément "aucun" en  debut de liste
    Private m_ShowElementAucun As Boolean = True
    <Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun() As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property



    Public Sub LoadVehiculeLivraison()
        m_VehiculeLivraisons = ServiceFactory.CreateServiceVehiculeLivraison.GetVehiculeLivraisonList()

    End Sub

    ''' <summary>
    ''' Loads through the service only while nothing is held; after ClearVehiculeLivraisons the held
    ''' list is shown again without reloading.
    ''' </summary>
    Public Sub ShowVehiculeLivraisons()
        If m_VehiculeLivraisons Is Nothing Then
            LoadVehiculeLivraison()
        End If
        ShowVehiculeLivraisons(m_VehiculeLivraisons)
    End Sub

    ''' <summary>
    ''' A Nothing argument shows an empty combo (only "Aucun" when that entry is enabled).
    ''' </summary>
    Public Sub ShowVehiculeLivraisons(ByVal lst As CoreStd.VehiculeLivraisonList)
        If lst Is Nothing Then
            lst = New CoreStd.VehiculeLivraisonList
        End If

        m_VehiculeLivraisons = lst

        ' "Aucun" goes into lClone, not into m_VehiculeLivraisons, so the list kept by the control
        ' has no placeholder.
        Dim lClone = New VehiculeLivraisonList(m_VehiculeLivraisons) 'clone
        AddElementAucun(lClone)

        With Cbo
            .Items.Clear()
            .Items.AddRange(lClone.ToArray)
            .DisplayMember = "libelle"
            .ValueMember = "Id"
        End With

    End Sub

    ''' <summary>
    ''' Only the displayed items are cleared; m_VehiculeLivraisons keeps its list.
    ''' </summary>
    Public Sub ClearVehiculeLivraisons()
        Cbo.Items.Clear()
    End Sub

    ''' <summary>
    ''' The first item whose id matches is selected; with no match the current selection stays as it
    ''' is.
    ''' </summary>
    Public Sub SelectVehiculeLivraisonById(ByVal idVehiculeLivraison As Integer)
        For Each mp As VehiculeLivraison In Cbo.Items
            If idVehiculeLivraison = mp.id Then
                Cbo.SelectedItem = mp
                Exit Sub
            End If
        Next
    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedVehiculeLivraison() As VehiculeLivraison
        Get
            ' Returns Nothing when nothing is selected, and returns the "Aucun" entry when that is
            ' selected.
            Return DirectCast(Cbo.SelectedItem, VehiculeLivraison)
        End Get
        Set(ByVal value As VehiculeLivraison)
            Cbo.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' When "Aucun" is shown, index 0 is that entry.
    ''' </summary>
    Public Sub SelectFirst()
        If Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub
End Class
