Imports mdls = galrarix.soltetia.ServiceStd
Imports mdlc = galrarix.soltetia.CoreStd

<System.ComponentModel.DefaultEvent("BienImmobilierTypeSelected")> Public Class CboBienImmobilierType


    Public Event BienImmobilierTypeSelected As EventHandler

    Private m_BienImmobilierTypes As mdlc.BienImmobilierTypeList

    Private m_ShowElementAucun As Boolean = True

    Private Sub cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged

        ' Raised on every index change, including those made by SelectFirst, Unselect,
        ' SelectBienImmobilierTypeById and the SelectedBienImmobilierType setter.
        RaiseEvent BienImmobilierTypeSelected(Me, EventArgs.Empty)

    End Sub

    <System.ComponentModel.Browsable(True), System.ComponentModel.DefaultValue(ComboBoxStyle.DropDownList)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return Me.Cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            Me.Cbo.DropDownStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Donne ou définit la liste des types qui est utilisé pour créer le combo 
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property BienImmobilierTypes() As mdlc.BienImmobilierTypeList
        Get
            Return Me.m_BienImmobilierTypes
        End Get
        Set(ByVal value As mdlc.BienImmobilierTypeList)
            Me.m_BienImmobilierTypes = value
        End Set
    End Property


    Private Sub AddElementAucun(ByVal lst As mdlc.BienImmobilierTypeList)
        If Me.m_ShowElementAucun = True Then
            Dim elementAucun As New mdlc.BienImmobilierType
            elementAucun.Libelle = "Aucun"
            ' "Aucun" always goes at index 0, so SelectFirst selects it whenever ShowElementAucun
            ' is True.
            lst.Insert(0, elementAucun)
        End If
    End Sub


    ''' <summary>
    ''' Donne ou définit une indicaiton qui permet de savoir si la liste indique Aucun 
    ''' </summary>
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun() As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            ' Only read by ShowBienImmobilierTypes, so a change takes effect on the next call and
            ' does not alter the items already shown.
            m_ShowElementAucun = value
        End Set
    End Property

    ''' <summary>
    ''' Charge la donnée de la liste des types de biens
    ''' </summary>
    Public Sub LoadBienImmobilierTypes()
        Me.m_BienImmobilierTypes = mdls.ServiceFactory.CreateServiceBienImmobilier.GetBienImmobilierTypeList
    End Sub

    ''' <summary>
    ''' Affiche le combo avec la liste des types de biens potentiellement défini
    ''' </summary>
    Public Sub ShowBienImmobilierTypes()
        ' A list already assigned through BienImmobilierTypes or a previous load is kept; the
        ' service is called only when none is set yet.
        If Me.m_BienImmobilierTypes Is Nothing Then
            LoadBienImmobilierTypes()
        End If
        ShowBienImmobilierTypes(Me.m_BienImmobilierTypes)

    End Sub

    ''' <summary>
    ''' Affiche le combo avec la liste des types de biens passée en paramètre 
    ''' </summary>
    Public Sub ShowBienImmobilierTypes(ByVal lst As mdlc.BienImmobilierTypeList)

        ' A Nothing list is shown as empty, so the combo then holds only "Aucun", or nothing when
        ' ShowElementAucun is False.
        If lst Is Nothing Then lst = New mdlc.BienImmobilierTypeList

        Me.m_BienImmobilierTypes = lst

        ' AddElementAucun gets lstFill, not the stored list, so the "Aucun" entry is never put
        ' into m_BienImmobilierTypes.
        Dim lstFill As New mdlc.BienImmobilierTypeList(Me.m_BienImmobilierTypes)

        AddElementAucun(lstFill)

        With Me.Cbo
            .Items.Clear()
            .Items.AddRange(lstFill.ToArray)
            .DisplayMember = "LibelleCBO"
            .ValueMember = "IdType"
        End With

    End Sub

    ''' <summary>
    ''' Efface le combo 
    ''' </summary>
    Public Sub ClearBienImmobilierTypes()
        Me.Cbo.Items.Clear()
    End Sub

    ''' <summary>
    ''' Sélectionne un bien en passant son identifiant 
    ''' </summary>
    Public Sub SelectBienImmobilierTypeById(ByVal idBienImmobilierType As Short)
        ' Each item is cast to BienImmobilierType. When no IdType matches, the current selection
        ' is left unchanged.
        For Each el As mdlc.BienImmobilierType In Me.Cbo.Items
            If idBienImmobilierType = el.IdType Then
                Me.Cbo.SelectedItem = el
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Donne ou définit le type de bien sélectionné
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedBienImmobilierType() As mdlc.BienImmobilierType
        Get
            ' Returns Nothing when nothing is selected; when "Aucun" is selected it returns that
            ' placeholder object, not Nothing.
            Return CType(Me.Cbo.SelectedItem, mdlc.BienImmobilierType)
        End Get
        Set(ByVal value As mdlc.BienImmobilierType)
            Me.Cbo.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' Sélectionne le premier élément de la liste 
    ''' </summary>
    Public Sub SelectFirst()
        If (Me.Cbo.Items.Count > 0) Then
            Me.Cbo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Déselectionne toute valeur de la liste
    ''' </summary>
    Public Sub Unselect()
        Me.Cbo.SelectedIndex = -1
    End Sub


End Class
