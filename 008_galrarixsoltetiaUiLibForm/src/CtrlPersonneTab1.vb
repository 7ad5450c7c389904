''' <summary>
''' Premier onglet de la fiche personne : identité (référence, nom, prénom, date de naissance),
''' adresse et remarque.
''' </summary>
Partial Public Class CtrlPersonneTab1

#Region " Propriétés "

    Private m_CurrentPersonne As galrarix.soltetia.CoreStd.Personne
    Public Property CurrentPersonne() As galrarix.soltetia.CoreStd.Personne
        Get
            Return m_CurrentPersonne
        End Get
        Set(value As galrarix.soltetia.CoreStd.Personne)
            m_CurrentPersonne = value
        End Set
    End Property

    Private m_AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
    Public Property AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As galrarix.soltetia.CoreStd.ParametrageGeneral)
            m_AppContext = value
            CtrlAdresseSimple1.AppContext = value
        End Set
    End Property

#End Region

#Region " Methodes/Fonctions "

    Public Sub performLoad()
        CtrlAdresseSimple1.PerformLoad()
    End Sub

    ''' <summary>
    ''' The name is required.
    ''' </summary>
    Public Function CheckValue() As Boolean
        ' Trimming first means a name made only of spaces also fails the check and gets the error
        ' marker.
        If txtNom.Text.Trim = String.Empty Then
            ErrorProvider1.SetError(txtNom, "Le nom est obligatoire")
            Return False
        End If
        ' Clearing the error here removes a message left by an earlier failed check once the name
        ' is filled in.
        ErrorProvider1.SetError(txtNom, String.Empty)
        Return True
    End Function

    Public Sub AppliqueRestrictionPro(ByVal _bAutorise As Boolean)

    End Sub

    Public Sub ShowTabControlData()
        If (m_CurrentPersonne Is Nothing) Then
            ' The fields are filled from CurrentPersonne, so it must be assigned before this call.
            Throw New NullReferenceException("Aucun bien assigné au control")
        End If
        txtReference.Text = m_CurrentPersonne.Reference
        txtNom.Text = m_CurrentPersonne.Nom
        txtPrenom.Text = m_CurrentPersonne.Prenom
        ' The date is copied only when strictly later than the picker's MinDate, since the picker
        ' rejects values below it. A default DateNaissance such as Date.MinValue leaves the picker
        ' on its current value.
        If m_CurrentPersonne.DateNaissance > DtpDateNaissance.MinDate Then DtpDateNaissance.Value = m_CurrentPersonne.DateNaissance
        txtRemarque.Text = m_CurrentPersonne.Remarque
        ' With no address on the person, the address control is neither given an address nor
        ' refreshed.
        If m_CurrentPersonne.AdressePersonne IsNot Nothing Then
            CtrlAdresseSimple1.CurrentAdresse = m_CurrentPersonne.AdressePersonne
            CtrlAdresseSimple1.ShowAdresse()
        End If
    End Sub

    ''' <summary>
    ''' CurrentPersonne must be assigned before this is called.
    ''' </summary>
    Public Sub UpdateTabControlData()
        m_CurrentPersonne.Reference = txtReference.Text
        m_CurrentPersonne.Nom = txtNom.Text
        m_CurrentPersonne.Prenom = txtPrenom.Text
        m_CurrentPersonne.DateNaissance = DtpDateNaissance.Value
        m_CurrentPersonne.Remarque = txtRemarque.Text
        ' The address control is given the person's address, fills it from its fields, and the
        ' result is assigned back. The person then holds whatever address object the control ends
        ' with.
        CtrlAdresseSimple1.CurrentAdresse = m_CurrentPersonne.AdressePersonne
        CtrlAdresseSimple1.updateAdresse()
        m_CurrentPersonne.AdressePersonne = CtrlAdresseSimple1.CurrentAdresse
    End Sub

#End Region

End Class
