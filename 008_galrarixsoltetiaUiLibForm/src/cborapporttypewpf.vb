' Implements IContainable for a WPF user control whose combobox Cbo lists EditionType report types
' and raises TypeRapportSelected on each selection change. ShowRapportType chooses the source list
' from three flags, taking Avoirs first, then Devis, then Factures, and falls back to all types.
' The chosen list is stored in RapportTypes, and a copy with the optional placeholder is bound
' through ItemsSource. PerformOK delegates to checkValues, and Properties supplies the title and
' colours the hosting container uses.
Imports galrarix.soltetia.CoreStd
Imports System.ComponentModel

Public Class CboRapportTypeWpf
    Implements IContainable

    ''' <summary>
    ''' Same instance on every CustomEvents read, so handlers attached by the container persist.
    ''' </summary>
    Dim myEvents As New ContainableEvents

    Private m_WpfHelper As New WpfHelper

    Dim myAssembly As Reflection.Assembly = Me.GetType.Assembly
    ''' <summary>
    ''' Field initializers run in declaration order, so myAssembly is already set when the resource
    ''' manager reads the UILibForm resources from it.
    ''' </summary>
    Private myResourceManager As New Resources.ResourceManager("galrarix.soltetia.UILibForm.Resources", myAssembly)
    ''' <summary>
    ''' Loaded once per instance for the current UI culture, falling back to parent cultures when
    ''' needed.
    ''' </summary>
    Private rs As System.Resources.ResourceSet = myResourceManager.GetResourceSet(System.Globalization.CultureInfo.CurrentUICulture, True, True)
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        ' Closing is never blocked.
        Return True
    End Function

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        ' The container accepts OK only when checkValues returns True.
        Return checkValues()
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object on every read: title, thistle background and no accept button.
            Dim myProps As New ContainableProperties
            myProps.Title = "Type rapport edition "
            myProps.BackColor = Drawing.Color.Thistle
            myProps.NoAcceptBouton = True
            Return myProps
        End Get
    End Property

    Public Function checkValues() As Boolean
        ' Always True, so PerformOK always accepts.
        Return True
    End Function

    Public Delegate Sub TypeRapportEventHandler(sender As Object, e As EventSimpleIntegerEventArgs)

    ''' <summary>
    ''' Always raised with Nothing as e, so handlers must not dereference it; read
    ''' SelectedRapportType instead.
    ''' </summary>
    Public Event TypeRapportSelected As TypeRapportEventHandler

    Private Sub cbo_SelectedIndexChanged(sender As Object, e As System.Windows.RoutedEventArgs) Handles Cbo.SelectionChanged

        RaiseEvent TypeRapportSelected(Me, Nothing)

    End Sub

    ''' <summary>
    ''' liste des types rapports à afficher
    ''' </summary>

    Public Property RapportTypes() As EditionTypeList

    ''' <summary>
    ''' Edite uniquement les modèles Factures
    ''' </summary>

    Public Property UniquementModelesFactures() As Boolean = False

    ''' <summary>
    ''' Edite uniquement les modèles Devis
    ''' </summary>

    Public Property UniquementModelesDevis() As Boolean = False

    ''' <summary>
    ''' Edite uniquement les modèles Avoirs
    ''' </summary>

    Public Property UniquementModelesAvoirs() As Boolean = False

    Private Sub AddElementAucun(ByVal lst As EditionTypeList)
        ' Only Libelle is set; the label keeps its trailing space.
        If Me.m_ShowElementAucun Then
            Dim elementAucun As New EditionType
            With elementAucun
                .Libelle = "Aucun "
            End With
            lst.Insert(0, elementAucun)
        End If

    End Sub


    ''' <summary>
    ''' On by default.
    ''' </summary>
    Dim m_ShowElementAucun As Boolean = True

    ''' <summary>
    ''' Indique s'il faut ajouter l'élement Aucun en début de liste
    ''' </summary>
    Public Property ShowElementAucun() As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    ''' <summary>
    ''' Affichage de la liste 
    ''' </summary>

    Public Sub ShowRapportType()

        ' Flags are checked in priority order; with both Avoirs and Factures set, only the avoir
        ' models are shown.
        If UniquementModelesAvoirs Then
            ShowRapportType(EditionTypeEnumTools.GetModelesAvoirs)
            Exit Sub
        End If
        If UniquementModelesDevis Then
            ShowRapportType(EditionTypeEnumTools.GetModelesDevis)
            Exit Sub
        End If
        If UniquementModelesFactures Then
            ShowRapportType(EditionTypeEnumTools.GetModelesFactures)
            Exit Sub
        End If

        ShowRapportType(EditionTypeEnumTools.GetRapportTypes)

    End Sub

    Public Sub ShowRapportType(ByVal lst As EditionTypeList)
        If lst Is Nothing Then lst = New EditionTypeList
        ' RapportTypes keeps the list passed in, while Cbo binds to the copy, which gets the
        ' placeholder even when empty.
        Me.RapportTypes = lst

        Dim lstCopy As New EditionTypeList(Me.RapportTypes)
        AddElementAucun(lstCopy)
        Me.Cbo.ItemsSource = lstCopy
    End Sub

    ''' <summary>
    ''' Met à blanc la liste 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearRapportType()
        ' This empties the stored list object itself, which is the one the caller passed to
        ' ShowRapportType.
        If RapportTypes IsNot Nothing Then RapportTypes.Clear()
        ' Cbo.Items cannot be cleared while ItemsSource is bound, so the binding is removed first.
        Cbo.ItemsSource = Nothing
        Cbo.Items.Clear()

    End Sub

    ''' <summary>
    ''' Selectionne un item par son idRapportType
    ''' </summary>
    ''' <param name="idRapportType">IdRapportType à selectionner</param>
    ''' <remarks></remarks>
    Public Sub SelectRapportTypeById(ByVal idRapportType As Short)

        ' Cbo.Items reflects the bound copy, placeholder included; an unknown id leaves the
        ' selection unchanged.
        For Each it As EditionType In Cbo.Items
            If idRapportType = it.id Then Cbo.SelectedItem = it : Exit Sub
        Next

    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedRapportType As EditionType
        Get
            ' Returns Nothing when no item is selected.
            Return CType(Cbo.SelectedItem, EditionType)
        End Get
        Set(value As EditionType)
            Cbo.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' Sélectionne le premier item de la liste 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SelectFirst()
        ' With the placeholder shown, index 0 is "Aucun ".
        If Cbo.Items.Count > 0 Then Cbo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Deselectionne les item de la liste 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Unselect()
        ' Index -1 clears the selection; this changes the selection, so TypeRapportSelected can
        ' fire.
        Cbo.SelectedIndex = -1
    End Sub
End Class
