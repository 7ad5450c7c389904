' Builds Google Maps links and queries Google web services for travel distance and time and for
' the geocode of an address. Coordinates arrive as CoordonneesGPS, and their decimal commas are
' turned into dots before they go into a URL, where the comma separates latitude from longitude.
' The two web calls parse the XML reply with XmlDocument. The link builders only assemble strings,
' and on an exception they show a message box and return Nothing.
Imports galrarix.soltetia.CoreStd
Imports System.IO
Imports System.Xml
Imports System.Net
Imports System.Text

Public Class MapsTools

    ''' <summary>
    ''' Key sent with every request and link built by this class.
    ''' </summary>
    Dim apiKeyMaps1 As String = "YOUR_MAPS_API_KEY_1"
    Dim apiKeyMaps2 As String = "YOUR_MAPS_API_KEY_2"
    Dim apiKeyMaps3 As String = "YOUR_MAPS_API_KEY_3"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Calls the Distance Matrix XML service for one origin and one destination and reads the text
    ''' of the first element's duration and distance. Any exception yields Nothing: a network error,
    ''' an error status that GetResponse throws on, or a reply without those nodes, where InnerText
    ''' is read on Nothing. A non-OK status that does not throw yields an object with no fields set.
    ''' </summary>
    Public Function GetDistanceTempsItineraireByGeocode(_GeoCodeDepart As CoordonneesGPS, _GeoCodeRetour As CoordonneesGPS) As ItineraireInfos

        Try

            Dim _ItineraireInfos As New ItineraireInfos()

            Dim _params As String = ""
            Dim _url As String = ""

            ' Latitude "48,85" and longitude "2,35" give "48.85,2.35", with the comma only between
            ' the two values.
            Dim _OriginItineraire As String = Replace(_GeoCodeDepart.Latitude, ",", ".") + "," + Replace(_GeoCodeDepart.Longitude, ",", ".")
            Dim _DestinationItineraire As String = Replace(_GeoCodeRetour.Latitude, ",", ".") + "," + Replace(_GeoCodeRetour.Longitude, ",", ".")

            Dim sOrigin As String = "origins=" + _OriginItineraire
            Dim sDestination As String = "destinations=" + _DestinationItineraire

            _params = sOrigin + "&" + sDestination + "&sensor=false"
            _url = "http://maps.googleapis.com/maps/api/distancematrix/xml?key=" + apiKeyMaps1 + "&"

            ' Spaces in the parameters become plus signs; coordinates normally contain none.
            _url = _url & Replace(_params, " ", "+")
            Dim myHttpWebRequest As HttpWebRequest = CType(WebRequest.Create(_url), HttpWebRequest)
            Using myHttpWebResponse As HttpWebResponse = CType(myHttpWebRequest.GetResponse(), HttpWebResponse)

            If myHttpWebResponse.StatusCode = HttpStatusCode.OK Then

                ' Origin and destination are stored only on an OK reply, in the dotted form that
                ' was sent.
                _ItineraireInfos.ItineraireOrigine = _OriginItineraire
                _ItineraireInfos.ItineraireDestination = _DestinationItineraire

                Dim myStream As Stream = myHttpWebResponse.GetResponseStream
                Dim sr As StreamReader = New StreamReader(myStream)
                Dim _xml As String = sr.ReadToEnd()

                Dim _doc As New XmlDocument
                _doc.LoadXml(_xml)

                _ItineraireInfos.ItineraireTemps = (_doc.SelectSingleNode("/DistanceMatrixResponse/row/element/duration/text")).InnerText
                _ItineraireInfos.ItineraireDistance = (_doc.SelectSingleNode("/DistanceMatrixResponse/row/element/distance/text")).InnerText

            End If
            End Using

            Return _ItineraireInfos

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a directions link with saddr and daddr. Each non-empty part is URL-encoded, except
    ''' the postal code, which is appended as is. Each part is followed by ",+" except the country,
    ''' which ends its address, so with no country the address ends in ",+". A Nothing argument
    ''' compares equal to "" in Visual Basic and is skipped. For example, "", "75001", "Paris" with
    ''' the default country give saddr=75001,+Paris,+France.
    ''' </summary>
    Public Function PrepareUrlForItineraireByAdress(_rueDepart As String, _cpDepart As String, _villeDepart As String, _rueArrivee As String, _cpArrivee As String, _villeArrivee As String, Optional _paysDepart As String = "France", Optional _paysArrivee As String = "France") As String

        Try
            Dim sRueDepart As String = ""
            Dim sVilleDepart As String = ""
            Dim CPDep As String = ""
            Dim sPaysDepart As String = ""

            Dim sRueArrivee As String = ""
            Dim sVilleArrivee As String = ""
            Dim CPArrivee As String = ""
            Dim sPaysArrivee As String = ""

            Dim sb As New System.Text.StringBuilder


            sb.Append("https://maps.google.com/maps?key=" + apiKeyMaps1 + "&")
            sb.Append("saddr=")

            If _rueDepart <> "" Then
                sRueDepart = WebUtility.UrlEncode(_rueDepart)
                sb.Append(sRueDepart + ",+")
            End If

            If _cpDepart <> "" Then
                CPDep = (_cpDepart).ToString()
                sb.Append(CPDep + ",+")
            End If

            If _villeDepart <> "" Then
                sVilleDepart = WebUtility.UrlEncode(_villeDepart)
                sb.Append(sVilleDepart + ",+")
            End If

            If _paysDepart <> "" Then
                sPaysDepart = WebUtility.UrlEncode(_paysDepart)
                sb.Append(sPaysDepart)
            End If

            sb.Append("&daddr=")

            If _rueArrivee <> "" Then
                sRueArrivee = WebUtility.UrlEncode(_rueArrivee)
                sb.Append(sRueArrivee + ",+")
            End If

            If _cpArrivee <> "" Then
                CPArrivee = (_cpArrivee).ToString()
                sb.Append(CPArrivee + ",+")
            End If

            If _villeArrivee <> "" Then
                sVilleArrivee = WebUtility.UrlEncode(_villeArrivee)
                sb.Append(sVilleArrivee + ",+")
            End If

            If _paysArrivee <> "" Then
                sPaysArrivee = WebUtility.UrlEncode(_paysArrivee)
                sb.Append(sPaysArrivee)
            End If


            Return sb.ToString()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Problem encountered while retrieving google map")
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Builds the same directions link as the address version but from coordinates, turned into
    ''' dotted lat,lng pairs. A Nothing argument throws inside the Try and ends in the message box
    ''' and Nothing.
    ''' </summary>
    Public Function PrepareUrlForItineraireByGeocode(_GeoCodeDepart As CoordonneesGPS, _GeoCodeRetour As CoordonneesGPS) As String

        Try

            Dim _OriginItineraire As String = Replace(_GeoCodeDepart.Latitude, ",", ".") + "," + Replace(_GeoCodeDepart.Longitude, ",", ".")
            Dim _DestinationItineraire As String = Replace(_GeoCodeRetour.Latitude, ",", ".") + "," + Replace(_GeoCodeRetour.Longitude, ",", ".")


            Dim sb As New System.Text.StringBuilder


            sb.Append("http://maps.google.com/maps?key=" + apiKeyMaps1 + "&")
            sb.Append("saddr=" + _OriginItineraire)
            sb.Append("&daddr=" + _DestinationItineraire)

            Return sb.ToString()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Problem encountered while retrieving google map")
        End Try
        Return Nothing


    End Function


    ''' <summary>
    ''' Calls the Geocoding XML service and copies lat and lng of the first result/geometry/location
    ''' node as raw text. It always returns a CoordonneesGPS. Errors are swallowed, and on an error
    ''' or a reply without that node the fields stay as the new instance left them. A missing lat or
    ''' lng node leaves just that field unset.
    ''' </summary>
    Public Function getGoogleMapsGeocode(sAddr As String) As CoordonneesGPS
        Dim sUrl As String = ""
        Dim _geocode As New CoordonneesGPS

        sUrl = "http://maps.googleapis.com/maps/api/geocode/xml?sensor=false&key=" + apiKeyMaps1 + "&address="
        ' The whole address is URL-encoded, so spaces become plus signs and commas become %2C.
        sUrl = sUrl & WebUtility.UrlEncode(sAddr)

        Try
            Dim myHttpWebRequest As HttpWebRequest = CType(WebRequest.Create(sUrl), HttpWebRequest)
            Using myHttpWebResponse As HttpWebResponse = CType(myHttpWebRequest.GetResponse(), HttpWebResponse)
            If myHttpWebResponse.StatusCode = HttpStatusCode.OK Then
                Dim myStream As Stream = myHttpWebResponse.GetResponseStream
                If Not myStream Is Nothing Then
                    Dim doc As New XmlDocument
                    doc.Load(myStream)
                    If Not doc Is Nothing Then
                        Dim docElt As XmlNode = doc.DocumentElement
                        Dim noeud As XmlNode = docElt.SelectSingleNode("result/geometry/location")
                        If Not noeud Is Nothing Then
                            If Not noeud.SelectSingleNode("lat") Is Nothing Then
                                _geocode.Latitude = noeud.SelectSingleNode("lat").InnerText
                            End If
                            If Not noeud.SelectSingleNode("lng") Is Nothing Then
                                _geocode.Longitude = noeud.SelectSingleNode("lng").InnerText
                            End If
                        End If
                    End If
                End If
            End If
            End Using

        Catch ex As Exception

        End Try

        Return _geocode

    End Function

    ''' <summary>
    ''' Builds a map link centred on the coordinates as q=lat%2Clng, %2C being the encoded comma, so
    ''' "48,85" and "2,35" give q=48.85%2C2.35. An empty latitude or longitude is left out, so a
    ''' single value yields a query with just that number.
    ''' </summary>
    Public Function PrepareRequestGetMapsByGeoCode(_geocode As CoordonneesGPS) As String


        Try
            Dim sLatitude As String = ""
            Dim sLongitude As String = ""

            Dim sb As New System.Text.StringBuilder

            sb.Append("http://maps.google.com/maps?key=" + apiKeyMaps1 + "&q=")

            If _geocode.Latitude <> "" Then
                sLatitude = (Replace(_geocode.Latitude, ",", "."))
                sb.Append(sLatitude + "%2C")
            End If


            If _geocode.Longitude <> "" Then
                sLongitude = (Replace(_geocode.Longitude, ",", "."))
                sb.Append(sLongitude)
            End If


            ' Fixed view parameters are appended after the query, as in the address map link.
            sb.Append("&z=1&t=h")
            Return sb.ToString()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Problem encountered while retrieving google map")
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Builds a map search link from an address. Street, city and country are URL-encoded and each
    ''' followed by ",+", and the postal code, appended as is, comes last, unlike the directions
    ''' link. For example, "1 rue A", "75001", "Paris" give q=1+rue+A,+Paris,+France,+75001.
    ''' </summary>
    Public Function PrepareRequestGetMapsByAdress(_rue As String, _cp As String, _ville As String, Optional _pays As String = "France") As String


        Try
            Dim sRue As String = ""
            Dim sVille As String = ""
            Dim sPays As String = ""
            Dim CP As String = ""

            Dim sb As New System.Text.StringBuilder

            sb.Append("http://maps.google.com/maps?sensor=false&key=" + apiKeyMaps1 + "&q=")

            If _rue <> "" Then
                sRue = WebUtility.UrlEncode(_rue)
                sb.Append(sRue + ",+")
            End If

            If _ville <> "" Then
                sVille = WebUtility.UrlEncode(_ville)
                sb.Append(sVille + ",+")
            End If

            If _pays <> "" Then
                sPays = WebUtility.UrlEncode(_pays)
                sb.Append(sPays + ",+")
            End If

            If _cp <> "" Then
                CP = (_cp).ToString()
                sb.Append(CP)
            End If

            sb.Append("&z=1&t=h")
            Return sb.ToString()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Problem encountered while retrieving google map")
        End Try
        Return Nothing

    End Function

End Class
