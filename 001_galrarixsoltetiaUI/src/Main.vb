' Opens the main MDI window, either on construction or through LoadConfigXML, which instead
' announces a first installation when the first-installation setting is "True" and the installer
' file exists.
Option Explicit On
Imports galrarix.soltetia.CoreStd
Imports System.Configuration
Imports System.IO

Public Class Main
    Public Sub New()
        Dim MDIPrincipale As New MDIPrincipal
        MDIPrincipal.Show()
    End Sub
    ''' <summary>
    ''' Returns True only when the setting is "True" and the installer file exists. A missing file,
    ''' the normal-start branch or a caught exception all return False.
    ''' </summary>
    Public Function LoadConfigXML() As Boolean
        Try
            If ConfigurationManager.AppSettings.Item("FirsInstallation") = "True" Then
                If File.Exists(My.Resources.SQLInstaller100) = True Then
                    MessageBox.Show("Première installation")
                    LoadConfigXML = True
                End If
            Else
                Dim MDIPrincipale As New MDIPrincipal
                MDIPrincipal.Show()
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur lors du lancement de l'installer! Erreur:(" & ex.Message & ")")
            LoadConfigXML = False
        End Try
    End Function
End Class
