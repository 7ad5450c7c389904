Imports System.IO
Imports System.Net

''' <summary>
''' Stored images of the items and ads: id reservation on the web database, download of a
''' picture by its url, removal.
''' </summary>
Public Class ImageStoredHelper

    'ligne de www_tools_cloud qui tient les compteurs d'id
    Private Const m_IdLigneConfigToolsCloud As Integer = 1

    Private m_svcImageStored As IServiceImageStored
    Private m_svcInstaller As IServiceInstaller

    Public Sub New()
        m_svcImageStored = ServiceFactory.CreateServiceImageStored()
        m_svcInstaller = ServiceFactory.CreateServiceInstaller()
    End Sub

    ''' <summary>
    ''' Takes the next image id from the counter the web database keeps in www_tools_cloud. The
    ''' picture and its miniature are both stored under this id.
    ''' </summary>
    Public Function ReserveAndGetIdForImageAndMiniature() As Integer
        Dim tc As ToolsCloud = m_svcInstaller.GetToolsCloudByIdLigneConfig(m_IdLigneConfigToolsCloud)
        tc.CompteurImageStored += 1
        m_svcInstaller.UpdateToolsCloud(tc)
        Return tc.CompteurImageStored
    End Function

    ''' <summary>
    ''' Downloads the picture at _url. Returns Nothing when it cannot be read.
    ''' </summary>
    Public Function GetImageFromUrl(ByVal _url As String) As Image
        Try
            Using client As New WebClient()
                Dim data As Byte() = client.DownloadData(_url)
                Return Image.FromStream(New MemoryStream(data))
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Sub DeleteImageStored(ByVal _img As ImageStored)
        m_svcImageStored.DeleteImageStored(_img)
    End Sub

End Class
