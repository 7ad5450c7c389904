' Declares the fields of the MDIPrincipal form: a major-version constant, culture fields, VPS host
' and user-config holders, and a progress-bar control. It also declares a user32 mouse_event
' import with left-button flags for simulating clicks.
Imports galrarix.soltetia.UI
Imports System.Windows.Forms
Imports System.Globalization
Imports System.Security.Permissions
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Configuration
Imports System.Net.Mail
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MDIPrincipal
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Const m_VersionLogicielMajeur As Int16 = 2



  

    ''' <summary>
    ''' Win32 left-button flags; pass LEFTDOWN then LEFTUP for a click, or Or them into &amp;H6 for
    ''' one call.
    ''' </summary>
    Public Const MOUSEEVENTF_LEFTDOWN = &H2
    Public Const MOUSEEVENTF_LEFTUP = &H4
    ''' <summary>
    ''' The empty body is bound at runtime to the user32 export; ExactSpelling skips the A/W suffix
    ''' search, and SetLastError lets Marshal.GetLastWin32Error read failures.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32", _
     CharSet:=System.Runtime.InteropServices.CharSet.Ansi, _
     SetLastError:=True, _
     ExactSpelling:=True)> _
    Public Shared Sub mouse_event( _
     ByVal dwFlags As Int32, _
     ByVal dx As Int32, _
     ByVal dy As Int32, _
     ByVal cButtons As Int32, _
     ByVal dwExtraInfo As Int32)
        ' No return
    End Sub 'mouse_event

    ''' <summary>
    ''' Both public culture fields start as Nothing until assigned, so readers must check them
    ''' first.
    ''' </summary>
    Public m_CultureInfoOrigine As CultureInfo
    Public m_CultureInfoClone As CultureInfo







  
#Region "Affichage Visuel"


#End Region


#Region "Action Item à associer avec les Menu/BtnBar"

#End Region


#Region "help"

#End Region


#Region "Action client"

#End Region

#Region "Action locationg"

#End Region

#Region "action fournisseur"


#End Region


#Region "Log in Log off"


#End Region

#Region "User  Registration"

#End Region


  
#Region "Help"

#End Region

  

#Region "  client / restore setting /setting "



#Region "création base "


#End Region

#End Region

#Region "  form MDI management  "
  
#End Region

#Region "BugTracking"

#End Region

#Region "liste documents200 dernier documents ouvert"
#End Region

#Region "gestion locale "



    '""" temp """"


#End Region






    ''' <summary>
    ''' Dim at class level makes these fields private to MDIPrincipal, each starting as Nothing.
    ''' </summary>
    Dim m_listeAllServeurVPS As CoreStd.VPSHostList




    Dim m_oldVPSUserConfig As CoreStd.VPSUserConfig






 


















#Region "  installer "
    Dim CtrlProgressBarBgw2 As UiLibForm.CtrlProgressBarBgw




#End Region

#Region " Global variable for payment"

#End Region













#Region "   User resources "

#End Region

#Region "appel BAse Networking service"

#End Region
  
End Class
