' Wraps the Cbo combo box as a country picker: countries come from the localisation service or
' from the caller, are kept in m_Payss and are shown with an optional "Aucun" entry first.
' Selection works by id, by object, by the French name "France" or by first index, and can be
' cleared. Each SelectedIndexChanged of Cbo is re-raised as PaysSelected.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports System.ComponentModel
<DefaultEvent("PaysSelected")> _
Public Class CboPays

    Public Event PaysSelected As EventHandler

    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent PaysSelected(Me, EventArgs.Empty)
    End Sub
    <DefaultValue(ComboBoxStyle.DropDownList), Browsable(True)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    Private m_Payss As PaysList
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Payss() As PaysList
        Get
            Return m_Payss
        End Get
        Set(ByVal value As PaysList)
            ' Setting the list does not refresh Cbo; a ShowPayss call is needed.
            m_Payss = value
        End Set
    End Property

    Private Sub AddElementAucun(ByVal lst As PaysList)
        ' Read only when ShowPayss runs, so toggling ShowElementAucun later changes nothing until
        ' the next ShowPayss.
        If m_ShowElementAucun Then

            Dim elementAucun As New Pays
            elementAucun.LibelleFR = "Aucun"
            lst.Insert(0, elementAucun)
        End If

    End Sub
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

    Public Sub LoadPayss()
        m_Payss = ServiceFactory.CreateServiceLocalisation().GetPaysList(False)
    End Sub
    Public Sub ShowPayss()
        ' Loads only while m_Payss is Nothing. After ShowPayss(Nothing) it holds an empty list, so
        ' no service call follows.
        If m_Payss Is Nothing Then LoadPayss()
        ShowPayss(m_Payss)
    End Sub

    Public Sub ShowPayss(ByVal lst As PaysList)
        If lst Is Nothing Then lst = New PaysList
        m_Payss = lst

        'Ajouter l'element Aucun
        Dim currentList As New PaysList(m_Payss)

        ' Only currentList is passed to Insert, so the placeholder is never inserted into m_Payss.
        AddElementAucun(currentList)

        With Cbo
            .Items.Clear()
            .Items.AddRange(currentList.ToArray)
            .DisplayMember = "LibelleCbo"
            .ValueMember = "IdPays"
        End With

    End Sub
    Public Sub ClearPayss()
        Cbo.Items.Clear()
    End Sub
    Public Sub SelectPaysById(ByVal idPays As Short)
        For Each paysItem As Pays In Cbo.Items
            ' The first item with a matching id wins; with no match the selection stays unchanged.
            If idPays = paysItem.IdPays Then
                Cbo.SelectedItem = paysItem
                Exit For
            End If
        Next
    End Sub
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedPays() As Pays
        Get
            Return CType(Cbo.SelectedItem, Pays)
        End Get
        Set(ByVal value As Pays)
            Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFrance()
        For Each paysItem As Pays In Cbo.Items
            ' The match ignores case through ToUpper: "France" and "france" both become "FRANCE"
            ' and match, while the "Aucun" placeholder becomes "AUCUN" and never does.
            If paysItem.LibelleFR.ToUpper = "FRANCE" Then
                Cbo.SelectedItem = paysItem
                Exit For
            End If
        Next
    End Sub


    Public Sub SelectFirst()
        ' Index 0 is the "Aucun" placeholder whenever ShowElementAucun is on.
        If Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub
    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub
End Class
