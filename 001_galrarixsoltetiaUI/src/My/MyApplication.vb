Imports System.Deployment.Application
Imports System.Reflection
Imports System.IO

Namespace My
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' ClickOnce (System.Deployment) is not on Mono: there the program is not network deployed, as on a plain Windows install.
            If Type.GetType("System.Deployment.Application.ApplicationDeployment, System.Deployment, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a") IsNot Nothing Then MyApplication.CheckForShortcut()
        End Sub
        Private Shared Sub CheckForShortcut()

            Try
                ' CurrentDeployment throws when the app is not network deployed, so AndAlso must
                ' test IsNetworkDeployed first. IsFirstRun is true only on the first launch after
                ' an install or update, so the copy runs once per version.
                If (ApplicationDeployment.IsNetworkDeployed AndAlso ApplicationDeployment.CurrentDeployment.IsFirstRun) Then

                    ' Assembly objects and runtime attributes to get company and product names
                    Dim assembly As Assembly = Assembly.GetExecutingAssembly()
                    Dim company As String = String.Empty
                    Dim product As String = String.Empty

                    ' Application company name for use in the shortcut folder name
                    If (System.Attribute.IsDefined(assembly, _
                        GetType(AssemblyCompanyAttribute))) Then

                        Dim attr As AssemblyCompanyAttribute = _
                        CType(System.Attribute.GetCustomAttribute(assembly, _
                        GetType(AssemblyCompanyAttribute)), _
                        AssemblyCompanyAttribute)

                        company = attr.Company

                    End If

                    ' Application product name for use in the shortcut folder name and shortcut name
                    If (System.Attribute.IsDefined(assembly, _
                        GetType(AssemblyProductAttribute))) Then

                        Dim attr As AssemblyProductAttribute = _
                            CType(System.Attribute.GetCustomAttribute(assembly, _
                            GetType(AssemblyProductAttribute)), _
                            AssemblyProductAttribute)

                        product = attr.Product

                    End If

                    ' The Start menu path needs both names. If either attribute is missing or
                    ' empty, nothing is copied.
                    If (company.Length > 0 AndAlso product.Length > 0) Then
                        Dim shortcutFile As String = String.Empty
                        ' Compose desktop shortcut path and file name
                        shortcutFile = Environment.GetFolderPath( _
                        Environment.SpecialFolder.Desktop) & "\" & _
                        product & ".appref-ms"

                        ' Compose start menu shortcut path and file name
                        Dim shortcutLinkToCopy As String = String.Empty
                        ' For company C and product P, this is Programs\C\P.appref-ms.
                        shortcutLinkToCopy = Environment.GetFolderPath( _
                            Environment.SpecialFolder.Programs) & "\" & _
                            company & "\" & product & ".appref-ms"
                        ' Copy start menu shortcut to desktop if exists

                        If File.Exists(shortcutLinkToCopy) Then

                            ' Overwrite is true so that an existing desktop shortcut is replaced
                            ' rather than raising an IOException.
                            File.Copy(shortcutLinkToCopy, shortcutFile, True)

                        End If

                    End If


                End If

            Catch ex As Exception

                ' Any failure only shows a message asking the user to find the shortcut in their
                ' programs, and startup still continues.
                MessageBox.Show("Erreur lors de la mise en place de l'icone, merci de chercher manuellement l'icone dans vos programmes")

            End Try
        End Sub

        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shutdown

        End Sub
    End Class
End Namespace
