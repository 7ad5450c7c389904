' Checks that the database server and the application database can be reached, creates the
' database when it is absent, and brings its schema up to the version named in the application
' settings. GereTestAndFirstInstallModeNetworkClassic tests the stored connection strings and
' creates the database if needed. GereInstallationAvecParametrageAccesBdd asks the user for
' connection details, stores them in m_svcInstaller and then runs ExecuteSQLUpdateBdd. Creation
' and update each run in a CtrlProgressBarBgw shown modally, with worker handlers attached before
' it starts and detached after the dialog closes. The handlers report back through shared fields
' such as m_FirstInstallationBddOk, m_UpdateInstallationBddOk and the two version numbers, and
' failure paths append an entry to strRapport.
Imports System.ComponentModel
Imports System.Configuration
Imports System.Deployment.Application
Imports System.Globalization
Imports System.Net.Sockets
Imports System.Resources
Imports System.Text
Imports System.Windows.Documents
Imports System.Windows.Media.Animation
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm

Partial Public Class MDIPrincipal
 Inherits System.Windows.Forms.Form

 ''' <summary>
 ''' When set, CreateFirstBddInstallation runs no local creation script and only shows the simulated
 ''' progress, because the database is built on the remote side.
 ''' </summary>
 Private m_VPSConfigNewUser As VPSUserConfig

 ''' <summary>
 ''' Recreated by each creation or update, and reached from the worker handlers to report progress
 ''' and show the final status.
 ''' </summary>
 Private CtrlProgressBarBgw1 As CtrlProgressBarBgw
 ''' <summary>
 ''' Filled by ExecuteSQLUpdateBdd; its VersionSQLCourant gives the schema version already
 ''' installed.
 ''' </summary>
 Private ParamInstallationPrecedente As InstallerParam
 ''' <summary>
 ''' Both version numbers must be set by ExecuteSQLUpdateBdd before UpdateBddInstallation starts the
 ''' worker, because BgwDoWorkUpdateBddInstall reads them as its loop bounds.
 ''' </summary>
 Private m_AncienneVersionSQL As Integer
 Private m_NouvelleVersionSQL As Integer

 ''' <summary>
 ''' Shared failure report; each entry is followed by two line breaks so entries stay separated.
 ''' </summary>
 Private strRapport As System.Text.StringBuilder

#Region "Gestion en mode reseau classic"

 ''' <summary>
 ''' Returns True only when the database answers through the complete connection string, either at
 ''' once or after creating it. The light string reaches the server without naming a database, so
 ''' testing it first keeps "server unreachable" apart from "database missing".
 ''' </summary>
 Private Function GereTestAndFirstInstallModeNetworkClassic(ByVal _StringConnectionLight As String, ByVal _StringConnectionComplete As String, ByVal _BddNameModeNetworkClassic As String) As Boolean

  Try

   If TestPresenceSGBD(_StringConnectionLight) = False Then

    strRapport.Append("Erreur échec connexion au SGBD :: _StringConnectionLight NOK")
    strRapport.AppendLine()
    strRapport.AppendLine()
    Return False

   End If

   If TestPresenceBaseLocaPlanning(_StringConnectionComplete) = False Then

    m_FirstInstallationBddOk = False
    Dim UserWantInstall As Boolean = False

    ' Builds a string by appending database=name; directly to the light string, so this assumes
    ' the light string ends with a separator. Success here while the complete string failed is
    ' taken as an older database being present, and replacing it needs the user's OK.
    If TestPresenceBaseLocaPlanning(_StringConnectionLight & "database=" & _BddNameModeNetworkClassic & ";") = True Then

     If MessageBox.Show(CreateMessageAnciennBddClassicTrouvee(), "Création de la base de données", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.OK Then
      UserWantInstall = True
     Else
      UserWantInstall = False
     End If

    Else
     UserWantInstall = True
    End If


    If UserWantInstall = True Then

     If CreateFirstBddInstallation(_StringConnectionLight, _BddNameModeNetworkClassic) = True Then

      ' If creation succeeded but the complete string still fails, m_svcInstaller rebuilds it from
      ' the light string and the database name, and it is tested once more. A second failure
      ' returns False without a report entry.
      If TestPresenceBaseLocaPlanning(_StringConnectionComplete) = False Then

       m_svcInstaller.UpdateConnectionStringComplete(_StringConnectionLight, _BddNameModeNetworkClassic)
       _StringConnectionComplete = m_svcInstaller.GetconnectionStringComplete()

       If TestPresenceBaseLocaPlanning(_StringConnectionComplete) = False Then

        Return False

       Else
        Return True
       End If
      Else
       Return True
      End If

     Else

      Return False

     End If

    Else

     strRapport.Append("Annulation de la création bdd par l'utilisateur :: TestPresenceBaseLocaPlanning")
     strRapport.AppendLine()
     strRapport.AppendLine()
     Return False

    End If

   Else
    Return True
   End If

  Catch ex As Exception
   strRapport.Append("erreur dans fonction GereTestAndFirstInstallModeNetworkClassic")
   strRapport.AppendLine()
   strRapport.AppendLine()
   Return False
  End Try

 End Function

 ''' <summary>
 ''' The database name box is editable only in VPS network mode. The parameters are ByVal, so
 ''' reassigning them below only changes the local copies handed to the connection test.
 ''' </summary>
 Private Function GereInstallationAvecParametrageAccesBdd(ByVal StringConnectTestLight As String, ByVal StringConnectTestComplete As String) As Boolean

  Dim RetourGereInstallationAvecParametrageAccesBdd As Boolean = False
  Dim NetworkType As Short
  NetworkType = m_svcInstaller.GetFonctionnementNetwork()

  Dim CtrlConnect As New CtrlIdentifiantConnectBdd
  If NetworkType = InstallerNetworkEnum.networkVPS Then
   CtrlConnect.txtBddName.Enabled = True
  End If
  CtrlConnect.StatutConnection = False

  CtrlConnect.PerformLoad()

  Dim FrmContainer As Form = New FrmContainer(CtrlConnect)
  FrmContainer.Location = New Point(My.Computer.Screen.WorkingArea.Left + 100, My.Computer.Screen.WorkingArea.Top + 100)
  Dim Result As DialogResult = FrmContainer.ShowDialog()
  If Result = System.Windows.Forms.DialogResult.OK Then

   m_svcInstaller.UpdateConnectionStringLight(CtrlConnect.ConnectionStringLight)

   m_svcInstaller.UpdateConnectionStringComplete(CtrlConnect.ConnectionStringLight, CtrlConnect.txtBddName.Text)

   StringConnectTestLight = m_svcInstaller.GetconnectionStringLight()
   StringConnectTestComplete = m_svcInstaller.GetconnectionStringComplete()

   ' The schema update runs only after the connection is initialised with the strings just stored
   ' in m_svcInstaller.
   If TestAndInitialiseConnectionSGBD(StringConnectTestLight, StringConnectTestComplete, CtrlConnect.txtBddName.Text) = False Then

    strRapport.Append("Erreur création bdd bien que GereInstallationAvecParametrageAccesBdd = OK")
    strRapport.AppendLine()
    strRapport.AppendLine()
    Return False

   Else

    If ExecuteSQLUpdateBdd(StringConnectTestLight) = True Then
     Return True
    Else
     Return False
    End If

   End If

  Else

   strRapport.Append("Annulation de la création bdd par l'utilisateur :: GereInstallationAvecParametrageAccesBdd")
   strRapport.AppendLine()
   strRapport.AppendLine()
   Return False

  End If

 End Function

 ''' <summary>
 ''' Compares the installed schema version with CurrentSQLVersion from the application settings.
 ''' Equal versions give True, an older installed version runs UpdateBddInstallation, and a newer
 ''' installed version closes the form. A missing value on either side is read as 0, shows an error
 ''' and closes the form.
 ''' </summary>
 Private Function ExecuteSQLUpdateBdd(ByVal _connectStringLight As String) As Boolean

  Try

   Dim BddInstallUpdateOk As Boolean = False
   ' A Nothing result returns False and shows no message.
   ParamInstallationPrecedente = m_svcInstaller.GetSQLVersionCourante(1)

   If ParamInstallationPrecedente IsNot Nothing Then

    'récupère n° ancienne version
    If ParamInstallationPrecedente.VersionSQLCourant IsNot Nothing Then
     ' CInt throws on a non-numeric stored value; the exception lands in the Catch below, which
     ' adds the generic database message to the report.
     m_AncienneVersionSQL = CInt(ParamInstallationPrecedente.VersionSQLCourant)
    Else
     m_AncienneVersionSQL = 0
    End If

    'récupère n° nouvelle version 
    If ConfigurationManager.AppSettings("CurrentSQLVersion") IsNot Nothing Then
     m_NouvelleVersionSQL = CInt(ConfigurationManager.AppSettings("CurrentSQLVersion"))
    Else
     m_NouvelleVersionSQL = 0
    End If

    If m_NouvelleVersionSQL > 0 Then

     If m_AncienneVersionSQL > 0 Then

      If m_NouvelleVersionSQL = m_AncienneVersionSQL Then
       BddInstallUpdateOk = True
      ElseIf m_AncienneVersionSQL < m_NouvelleVersionSQL Then

       ' Example: installed version 12, configured 15 gives UpdateBddInstallation(15, 12), which
       ' applies scripts 13, 14 and 15.
       BddInstallUpdateOk = UpdateBddInstallation(m_NouvelleVersionSQL, CInt(ParamInstallationPrecedente.VersionSQLCourant))

      Else

       MessageBox.Show(CreateMessageBddTropRecente(), "Problème version base de données trop récente", MessageBoxButtons.OK, MessageBoxIcon.Error)
       ' Closes this main form, not just a dialog, because the stored schema is newer than the
       ' application expects.
       Me.Close()
       Return False

      End If

     Else

      MessageBox.Show("Erreur ancien n° version bdd manquant, LocaPlanning ne peut pas continuer ", "Erreur ancien n° version bdd manquant", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Me.Close()
      BddInstallUpdateOk = False
     End If
    Else

     MessageBox.Show("Erreur nouveau n° version bdd manquant, LocaPlanning ne peut pas continuer ", "Erreur nouveau n° version bdd manquant", MessageBoxButtons.OK, MessageBoxIcon.Error)
     Me.Close()
     BddInstallUpdateOk = False

    End If
   Else
    BddInstallUpdateOk = False
   End If

   Return BddInstallUpdateOk

  Catch ex As Exception

   Dim msg As String
   msg = "Un problème se produit avec votre base de données" & Environment.NewLine
   msg &= "Si le problème se produit à cause d'une mise à jour de LocaPlanning, vous pouvez tenter de supprimer votre base de données et le dossier "
   msg &= "'C:\Users\votre_nom_utilisateur\AppData\Local\LocaPlanning_v5' puis recommencer une nouvelle installation (attention la base de données "
   msg &= " locale sera supprimée) "
   strRapport.Append(msg)
   strRapport.AppendLine()
   strRapport.AppendLine()
   Return False

  End Try

 End Function

 ''' <summary>
 ''' Probes each host in turn with the ports in list order and keeps the first open pair. The outer
 ''' loop stops as soon as one host answers, so later hosts are never tried. Without a working
 ''' internet connection it returns False and probes nothing.
 ''' </summary>
 Public Function VerifieOuverturePortTCPMySQLinFirewall() As Boolean
  If m_ConnectionInternet_OK = True Then

   Dim m_Master_ListPortUsuals As New List(Of Integer)
   m_Master_ListPortUsuals.Add(3414)
   m_Master_ListPortUsuals.Add(3306)
   m_Master_ListPortUsuals.Add(80)

   Dim m_Master_hostServer As New List(Of String)
   m_Master_hostServer.Add(m_MasterHostVPS_Principal)
   m_Master_hostServer.Add(m_MasterHostVPS_Secondaire)
   m_Master_hostServer.Add(m_MasterHostVPS_Tertiaire)
   m_Master_hostServer.Add(m_MasterHostSimpleBdd_Secours)


   Dim PortOuvertTrouvePourCeServeur As Boolean = False
   For Each _hostServer As String In m_Master_hostServer
    For Each _TcpPort As Integer In m_Master_ListPortUsuals
     ' Each attempt blocks in TcpClient.Connect until it connects or fails. When nothing is open,
     ' all 12 host and port pairs are tried one after another.
     If TestOuverturePort(_hostServer, _TcpPort) = True Then
      m_PortOpenAUtiliser = _TcpPort
      PortOuvertTrouvePourCeServeur = True

      ' Reaching a host only on port 80 switches on HTTP-only mode. This method sets the flag only
      ' to True and never resets it.
      If _TcpPort = 80 Then
       m_ModeHttpPortOnly = True
       Exit For
      Else
       Exit For
      End If

     End If
    Next

    If PortOuvertTrouvePourCeServeur = True Then
     Exit For
    End If

   Next
   If PortOuvertTrouvePourCeServeur = True Then
    Return True
   Else
    Return False
   End If

  Else
   Return False
  End If

 End Function

 ''' <summary>
 ''' Any exception, including a host name that cannot be resolved, counts as a closed port. Finally
 ''' closes the client whether or not it connected.
 ''' </summary>
 Public Function TestOuverturePort(ByVal _ipOuNameServeur As String, ByVal _numPort As Integer) As Boolean
  Dim NewClient As New System.Net.Sockets.TcpClient
  Try
   NewClient.Connect(_ipOuNameServeur, _numPort)
   Return True
  Catch ex As Exception
   Return False
  Finally
   NewClient.Close()
  End Try
 End Function

 ''' <summary>
 ''' Returns whatever m_svcInstaller reports for the given string, and turns an exception into a
 ''' report entry and False.
 ''' </summary>
 Private Function TestPresenceSGBD(ByVal _StringConnection As String) As Boolean
  Try
   Return m_svcInstaller.TestOuvertureBddConnection(_StringConnection)
  Catch ex As Exception
   strRapport.Append("Erreur exception catch lors du test connexion SGBD :: TestPresenceSGBD")
   strRapport.AppendLine()
   strRapport.AppendLine()
   Return False
  End Try
 End Function

 ''' <summary>
 ''' Same test as TestPresenceSGBD; callers pass the complete string here so that the database
 ''' itself is checked.
 ''' </summary>
 Private Function TestPresenceBaseLocaPlanning(ByVal _StringConnectionComplete As String) As Boolean
  Try
   Return m_svcInstaller.TestOuvertureBddConnection(_StringConnectionComplete)
  Catch ex As Exception
   strRapport.Append("Erreur exception cactch lors du test présence base de données :: TestPresenceBaseLocaPlanning")
   strRapport.AppendLine()
   strRapport.AppendLine()
   Return False
  End Try
 End Function

 ''' <summary>
 ''' Returns True only when the progress dialog closes with Cancel while m_FirstInstallationBddOk is
 ''' still True. Any other dialog result leaves InstallBddOk False.
 ''' </summary>
 Private Function CreateFirstBddInstallation(ByVal _connectionStringLight As String, ByVal _BddNameNetworkClassic As String) As Boolean
  Dim InstallBddOk As Boolean = False
  Try
   CtrlProgressBarBgw1 = New galrarix.soltetia.UiLibForm.CtrlProgressBarBgw
   CtrlProgressBarBgw1.TitreForm = "Création base de données..."
   CtrlProgressBarBgw1.MinVal = 0
   CtrlProgressBarBgw1.Maxval = 100
   CtrlProgressBarBgw1.CurrentVal = 0

   ' Remote branch: the flag is set before anything runs, and the worker only animates progress.
   If Not m_VPSConfigNewUser Is Nothing Then
    'construction de la bdd par le serveur à distance
    m_FirstInstallationBddOk = True

    ' Handlers are attached before StartTraitement because the worker raises its events once
    ' started. They are removed after the modal dialog returns so the control keeps no reference
    ' to these methods.
    AddHandler CtrlProgressBarBgw1.BgwDoWork, AddressOf BgwDoWorkSimulFirstBddInstall
    AddHandler CtrlProgressBarBgw1.BgwWorkerCompleted, AddressOf BgwWorkerCompletedFirstBddInstall

    Dim frm As Form = New FrmContainer(CtrlProgressBarBgw1)
    frm.Location = New Point(My.Computer.Screen.WorkingArea.Left + 100, My.Computer.Screen.WorkingArea.Top + 100)

    CtrlProgressBarBgw1.StartTraitement(100)

    Dim ret As DialogResult = frm.ShowDialog()

    If ret = System.Windows.Forms.DialogResult.Cancel Then
     If m_FirstInstallationBddOk = True Then
      InstallBddOk = True
      frm.Close()
     End If
    End If

    RemoveHandler CtrlProgressBarBgw1.BgwDoWork, AddressOf BgwDoWorkSimulFirstBddInstall
    RemoveHandler CtrlProgressBarBgw1.BgwWorkerCompleted, AddressOf BgwWorkerCompletedFirstBddInstall

   Else

    ' An empty script is treated as a failure without sending anything to the server. The flag is
    ' set to True only after the script has run successfully.
    Dim RequeteSqlCreationBdd As String = m_svcInstaller.GetRequeteSqlCreateBdd(_BddNameNetworkClassic)
    If RequeteSqlCreationBdd <> String.Empty AndAlso m_svcInstaller.ExectureRequeteSimple(RequeteSqlCreationBdd, _connectionStringLight) Then

     m_FirstInstallationBddOk = True

     AddHandler CtrlProgressBarBgw1.BgwDoWork, AddressOf BgwDoWorkSimulFirstBddInstall
     AddHandler CtrlProgressBarBgw1.BgwWorkerCompleted, AddressOf BgwWorkerCompletedFirstBddInstall

     Dim frm As Form = New FrmContainer(CtrlProgressBarBgw1)
     frm.Location = New Point(My.Computer.Screen.WorkingArea.Left + 100, My.Computer.Screen.WorkingArea.Top + 100)

     CtrlProgressBarBgw1.StartTraitement(100)
     Dim ret As DialogResult = frm.ShowDialog()

     If ret = System.Windows.Forms.DialogResult.Cancel Then
      If m_FirstInstallationBddOk = True Then

       InstallBddOk = True
       frm.Close()

      End If
     End If

     RemoveHandler CtrlProgressBarBgw1.BgwDoWork, AddressOf BgwDoWorkSimulFirstBddInstall
     RemoveHandler CtrlProgressBarBgw1.BgwWorkerCompleted, AddressOf BgwWorkerCompletedFirstBddInstall

    Else
     m_FirstInstallationBddOk = False

     strRapport.Append("Erreur lors de la création de la base de données :: CreateFirstBddInstallation")
     strRapport.AppendLine()
     strRapport.AppendLine()
     Return False

    End If

    Return InstallBddOk

   End If

   Return InstallBddOk

  Catch ex As Exception
   strRapport.Append("Erreur exception catch lors création de la création de la base de données :: CreateFirstBddInstallation")
   strRapport.AppendLine()
   strRapport.AppendLine()
   Return False
  End Try
 End Function

 Private Function ForceFirstInstallBdd(ByVal _connectStringLight As String) As Boolean

 End Function

 ''' <summary>
 ''' Runs the versioned scripts in a background worker behind a modal progress dialog. Its result
 ''' comes from m_UpdateInstallationBddOk, which BgwWorkerCompletedUpdateBddInstall sets before the
 ''' dialog closes.
 ''' </summary>
 Private Function UpdateBddInstallation(ByVal _NewSQL As Integer, ByVal _OldSQL As Integer) As Boolean
  Try
   Dim InstallUpdate_BddOk As Boolean = False
   ' When _NewSQL is not greater than _OldSQL, nothing in this block runs and the function returns
   ' Boolean's default, False.
   If _NewSQL > _OldSQL Then

    CtrlProgressBarBgw1 = New galrarix.soltetia.UiLibForm.CtrlProgressBarBgw
    CtrlProgressBarBgw1.TitreForm = "Mise à jour de la base de données logiciel..."
    CtrlProgressBarBgw1.MinVal = 0
    ' One unit per script plus two: from 12 to 15 that is 15 - 12 + 2 = 5.
    CtrlProgressBarBgw1.Maxval = _NewSQL - _OldSQL + 2
    CtrlProgressBarBgw1.CurrentVal = 0

    AddHandler CtrlProgressBarBgw1.BgwDoWork, AddressOf BgwDoWorkUpdateBddInstall
    AddHandler CtrlProgressBarBgw1.BgwWorkerCompleted, AddressOf BgwWorkerCompletedUpdateBddInstall

    Dim frm As Form = New FrmContainer(CtrlProgressBarBgw1)
    frm.Location = New Point(My.Computer.Screen.WorkingArea.Left + 100, My.Computer.Screen.WorkingArea.Top + 100)

    CtrlProgressBarBgw1.StartTraitement(CtrlProgressBarBgw1.Maxval)

    Dim ret As DialogResult = frm.ShowDialog()

    ' Only a Cancel result is examined; any other result leaves InstallUpdate_BddOk False.
    If ret = System.Windows.Forms.DialogResult.Cancel Then
     If m_UpdateInstallationBddOk = True Then
      InstallUpdate_BddOk = True
     Else
      strRapport.Append("Erreur lors update bdd (m_UpdateInstallationBddOk = false) => UpdateBddInstallation")
      strRapport.AppendLine()
      strRapport.AppendLine()
      InstallUpdate_BddOk = False
     End If
    End If

    RemoveHandler CtrlProgressBarBgw1.BgwDoWork, AddressOf BgwDoWorkUpdateBddInstall
    RemoveHandler CtrlProgressBarBgw1.BgwWorkerCompleted, AddressOf BgwWorkerCompletedUpdateBddInstall

    Return InstallUpdate_BddOk

   End If
  Catch ex As Exception
   strRapport.Append("Erreur catch  UpdateBddInstallation")
   strRapport.AppendLine()
   strRapport.AppendLine()
   Return False
  End Try
 End Function

 ''' <summary>
 ''' Does no database work; it only moves the bar so the user sees progress while the creation
 ''' finishes.
 ''' </summary>
 Private Sub BgwDoWorkSimulFirstBddInstall(sender As Object, e As DoWorkEventArgs)
  Try
   ' The bound is inclusive, so an argument of 100 gives 101 steps of 100 ms each, about ten
   ' seconds.
   For i As Integer = 0 To CType(e.Argument, Integer)

    CtrlProgressBarBgw1.ActualiseProgress(i, CType(e.Argument, Integer))
    System.Threading.Thread.Sleep(100)

   Next

  Catch ex As Exception
   strRapport.Append("Erreur catch :: BgwDoWorkSimulFirstBddInstall")
   strRapport.AppendLine()
   strRapport.AppendLine()
  End Try

 End Sub

 ''' <summary>
 ''' Runs on the worker thread. It first creates the stored procedure script, then applies
 ''' SQLInstaller scripts for every version after the installed one. A user Cancel throws, which
 ''' ends the worker with an error.
 ''' </summary>
 Private Sub BgwDoWorkUpdateBddInstall(sender As Object, e As DoWorkEventArgs)
  Dim resultTestConnectionBdd As Boolean
  Try

   'Construction stored procedured
   Dim _thisAssembly As System.Reflection.Assembly = Me.GetType().Assembly
   Dim Manager As New ResourceManager("galrarix.soltetia.UI.Resources", _thisAssembly)
   ' Looks up the current UI culture, falls back to parent cultures, and loads the set if it is
   ' not cached.
   Dim _resourcesLib As ResourceSet = Manager.GetResourceSet(System.Globalization.CultureInfo.CurrentUICulture, True, True)

   If _resourcesLib.GetString("SQLInstaller_CreateProcedure") IsNot Nothing Then
    ' The first attempt uses the stored procedure call; each retry after a lost connection uses
    ' ExectureRequeteSimple with the same script.
    resultTestConnectionBdd = m_svcInstaller.ExectureRequeteStoredPrecedure(_resourcesLib.GetString("SQLInstaller_CreateProcedure"))
    If resultTestConnectionBdd = False Then

     ' Loops until the script succeeds. Each Retry runs it again, and Cancel throws so the update
     ' stops with the database left partly built.
     Do Until resultTestConnectionBdd = True
      If MessageBox.Show("La connexion vers la base de données a été perdue, que voulez vous faire ?" & Environment.NewLine & Environment.NewLine &
                       "Nous vous recommendons d'attendre et de laisser le logiciel dans l'état tant que la connexion n'est pas rétablie. " & Environment.NewLine & Environment.NewLine &
                       "Vous pourrez retenter l'installation utérieurement en cliquant sur le bouton 'Rééssayer'. Si la connexion revient le logiciel reprendra là où il s'est arrecté. " & Environment.NewLine & Environment.NewLine &
                       "Si vous cliquez sur le bouton 'Annuler' vous laisserez la base de donner dans un état instable  et le logiciel risque de ne plus être fonctionnel ", "Erreur connexion bdd", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Retry Then

       'l'utilisteur reessaye de lancer la création avant d'utiliser le logiciel
       resultTestConnectionBdd = m_svcInstaller.ExectureRequeteSimple(_resourcesLib.GetString("SQLInstaller_CreateProcedure"))

      Else

       'l'utilisateur force le fermeture du logiciel bien qu'il n'ait pas pu terminer la procédure d'installation ou derrniere mise à jour
       'la base de données est dans un état incertain
       Throw New Exception

      End If
     Loop
    End If

   End If

   'Creation de toutes les tables 
   Dim numInstall As Integer = 0
   ' Example: from 12 to 15 the loop runs SQLInstaller13, SQLInstaller14 and SQLInstaller15 in
   ' that order, each exactly once when all succeed. numInstall counts completed steps for the
   ' progress bar.
   For _I As Integer = m_AncienneVersionSQL + 1 To m_NouvelleVersionSQL

    numInstall += 1

    ' If a version has no script, resultTestConnectionBdd keeps the value from the previous step,
    ' so that version is judged by it.
    If _resourcesLib.GetString("SQLInstaller" & _I) IsNot Nothing Then
     resultTestConnectionBdd = m_svcInstaller.ExectureRequeteSimple(_resourcesLib.GetString("SQLInstaller" & _I))
    End If

    ' A failed step runs SQLInstaller_INV with the same number. If that succeeds and the user
    ' chooses to retry, _I and numInstall are both decreased so that Next brings the loop back to
    ' the same version and the forward script runs again. While the _INV script keeps failing, the
    ' user is asked to retry or cancel.
    If resultTestConnectionBdd = False Then
     resultTestConnectionBdd = m_svcInstaller.ExectureRequeteSimple(_resourcesLib.GetString("SQLInstaller_INV" & _I))
     If resultTestConnectionBdd = True Then
      If MessageBox.Show("La mise à jour de la base de données a échoué. Voulez vous réessayer ?", "Erreur mise à jour bdd", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Retry Then
       Throw New Exception
      End If
      numInstall -= 1
      _I = _I - 1
     End If

     ' Entered only while the _INV script for this version has not succeeded. Each Retry runs it
     ' again.
     Do Until resultTestConnectionBdd = True
      If MessageBox.Show("La connexion vers la base de données a été perdue, que voulez vous faire ?" & _
              Environment.NewLine & Environment.NewLine &
              "Nous vous recommendons d'attendre et de laisser le logiciel dans l'état tant que la connexion n'est pas rétablie. " &
              Environment.NewLine & Environment.NewLine &
              "Vous pourrez retenter l'installation utérieurement en cliquant sur le bouton 'Rééssayer'. Si la connexion revient le logiciel reprendra là où il s'est arrecté. " &
              Environment.NewLine & Environment.NewLine &
              "Si vous cliquez sur le bouton 'Annuler' vous laisserez la base de donner dans un état instable  et le logiciel risque de ne plus être fonctionnel ",
      "Erreur connexion bdd", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Retry Then

       'l'utilisteur reessaye de lancer la création avant d'utiliser le logiciel
       resultTestConnectionBdd = m_svcInstaller.ExectureRequeteSimple(_resourcesLib.GetString("SQLInstaller_INV" & _I))
       ' Once the _INV script succeeds inside this loop, the step counters go back one, so the
       ' forward script for the same version runs again on the next pass.
       If resultTestConnectionBdd = True Then
        numInstall -= 1
        _I = _I - 1
       End If

      Else

       'l'utilisateur force le fermeture du logiciel bien qu'il n'ait pas pu terminer la procédure d'installation ou derrniere mise à jour
       'la base de données est dans un état incertain
       Throw New Exception

      End If
     Loop

    Else

     ' Progress advances only for a successful step; a retried version is counted again when its
     ' forward script succeeds.
     CtrlProgressBarBgw1.ActualiseProgress(numInstall, CType(e.Argument, Integer))

    End If

   Next

  Catch ex As Exception
   strRapport.Append("Erreur catch lors update bdd (bgw_doWork) => BgwDoWorkUpdateBddInstall")
   strRapport.AppendLine()
   strRapport.AppendLine()
   ' Rethrowing makes the BackgroundWorker pass the exception in e.Error, which
   ' BgwWorkerCompletedUpdateBddInstall turns into m_UpdateInstallationBddOk = False.
   Throw
  End Try
 End Sub

 ''' <summary>
 ''' Updates the label, the bar and the report only. It leaves m_FirstInstallationBddOk untouched,
 ''' so the result of CreateFirstBddInstallation is fixed before the worker runs.
 ''' </summary>
 Private Sub BgwWorkerCompletedFirstBddInstall(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
  Try
   If e.Error IsNot Nothing Then

    CtrlProgressBarBgw1.lblDescriptionAction.Text = "Une erreur est survenue ! Détail : " & e.Error.Message
    CtrlProgressBarBgw1.ProgressBar1.Value = 0
    strRapport.Append("Erreur catch lors first install bdd (bgw_BgwWorkerCompleted : " & e.Error.Message & ") => BgwWorkerCompletedFirstBddInstall")
    strRapport.AppendLine()
    strRapport.AppendLine()

   ElseIf e.Cancelled Then
    ' Next, handle the case where the user canceled the 
    ' operation.
    CtrlProgressBarBgw1.lblDescriptionAction.Text = "Traitement annulé par un évenement exterieur "
    CtrlProgressBarBgw1.ProgressBar1.Value = 0
    strRapport.Append("Erreur catch lors first install bdd (bgw_BgwWorkerCompleted : Traitement annulé par un évenement exterieur) => BgwWorkerCompletedFirstBddInstall")
    strRapport.AppendLine()
    strRapport.AppendLine()

   Else
    ' Finally, handle the case where the operation 
    ' succeeded.
    CtrlProgressBarBgw1.lblDescriptionAction.Text = "Création de la base de données réalisée avec succès!"
    CtrlProgressBarBgw1.ProgressBar1.Value = 100
   End If

  Catch ex As Exception
   strRapport.Append("Erreur catch :: BgwWorkerCompletedFirstBddInstall")
   strRapport.AppendLine()
   strRapport.AppendLine()
  End Try
 End Sub

 ''' <summary>
 ''' This is the only place that sets m_UpdateInstallationBddOk, which UpdateBddInstallation reads
 ''' after the modal dialog returns. An error or cancellation sets it to False; a clean finish sets
 ''' it to True.
 ''' </summary>
 Private Sub BgwWorkerCompletedUpdateBddInstall(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
  Try
   If e.Error IsNot Nothing Then

    CtrlProgressBarBgw1.lblDescriptionAction.Text = "Une erreur est survenue ! Détail : " & e.Error.Message
    CtrlProgressBarBgw1.ProgressBar1.Value = 0
    m_UpdateInstallationBddOk = False
    strRapport.Append("Erreur catch lors update bdd (bgw_BgwWorkerCompleted : " & e.Error.Message & ") => BgwWorkerCompletedUpdateBddInstall")
    strRapport.AppendLine()
    strRapport.AppendLine()

   ElseIf e.Cancelled Then
    ' Next, handle the case where the user canceled the 
    ' operation.
    CtrlProgressBarBgw1.lblDescriptionAction.Text = "Traitement annulé par un évenement exterieur "
    CtrlProgressBarBgw1.ProgressBar1.Value = 0
    m_UpdateInstallationBddOk = False
    strRapport.Append("Erreur catch lors update bdd (bgw_BgwWorkerCompleted : Traitement annulé par un évenement exterieur) => BgwWorkerCompletedUpdateBddInstall")
    strRapport.AppendLine()
    strRapport.AppendLine()

   Else
    ' Finally, handle the case where the operation 
    ' succeeded.
    CtrlProgressBarBgw1.lblDescriptionAction.Text = "Mise à jour de la base de données effectuée avec succès !"
    CtrlProgressBarBgw1.ProgressBar1.Value = 100
    m_UpdateInstallationBddOk = True

   End If
  Catch ex As Exception
   strRapport.Append("Erreur catch :: BgwWorkerCompletedUpdateBddInstall")
   strRapport.AppendLine()
   strRapport.AppendLine()
  End Try

 End Sub

#End Region

#Region "Messages"

 ''' <summary>
 ''' Builds the text shown when the server cannot be reached, listing the likely causes one per
 ''' line.
 ''' </summary>
 Private Function CreateMessageProblemPresenceSGBD() As String

  Dim msg As New System.Text.StringBuilder

  msg.Append("Le logiciel ne peut pas démarrer car le serveur de Base de données MySQL est inaccessible!")
  msg.AppendLine()
  msg.AppendLine()
  msg.Append("Les causes du problème peuvent être :")
  msg.AppendLine()
  msg.Append("   - Le serveur de base de données MySQL n'est pas intallé")
  msg.AppendLine()
  msg.Append("   - Le serveur de base de données MySQL n'est pas démarré")
  msg.AppendLine()
  msg.Append("   - Votre firewall bloque la communication")
  msg.AppendLine()
  msg.Append("   - La machine où est installé MySQL est inaccessible ")
  msg.AppendLine()
  msg.Append("   - Les informations de connection à MySQL (adresse IP, nom ")
  msg.AppendLine()
  msg.Append("      d'utilisateur,mot de passe,port) sont incorrectes ")
  msg.AppendLine()

  Return msg.ToString

 End Function

 ''' <summary>
 ''' Builds the text asking whether to create the database now after a successful server connection.
 ''' </summary>
 Private Function CreateMessageDemandeCreationBdd() As String

  Dim msg As New System.Text.StringBuilder
  msg.Append(" Connection au gestionnaire de base de données réalisée avec succès! ")
  msg.AppendLine()
  msg.AppendLine()
  msg.Append("Voulez-vous procéder à la création de la base de données maintenant (obligatoire pour continuer) ?")
  msg.AppendLine()
  Return msg.ToString

 End Function

 ''' <summary>
 ''' OK in this message leads GereTestAndFirstInstallModeNetworkClassic to create a new database.
 ''' Cancel makes it return False with a report entry.
 ''' </summary>
 Private Function CreateMessageAnciennBddClassicTrouvee() As String

  Dim msg As New System.Text.StringBuilder
  msg.Append("Une ancienne base de données a été trouvée !")
  msg.AppendLine()
  msg.AppendLine()
  msg.Append("Pour installer une nouvelle base de données vierge et supprimer vos anciennes données, cliquer sur ""OK"" ")
  msg.AppendLine()
  msg.AppendLine()
  msg.Append("Pour utiliser une base de données existante un autre serveur, cliquez sur ""Annuler"" ")
  msg.AppendLine()
  Return msg.ToString

 End Function

 ''' <summary>
 ''' Builds the warning that forcing a new installation erases the previous data when the earlier
 ''' version number cannot be found.
 ''' </summary>
 Private Function CreateMessageForceFirstInstallation() As String
  Dim msg As New System.Text.StringBuilder
  msg.AppendLine()
  msg.Append("Impssible de retrouver le n° de la précédente version du logiciel installé  !")
  msg.AppendLine()
  msg.AppendLine()
  msg.Append("Voulez vous forcer l'installation d'une nouvelle version du logiciel ")
  msg.AppendLine()
  msg.Append("(Attention, cette action effacera toutes les informations de la précédente !) ? ")
  msg.AppendLine()

  Return msg.ToString
 End Function

#End Region


End Class
