Option Strict On
Option Explicit On 

Imports System.Text
Imports System.Runtime.InteropServices

Namespace Globalization
    ''' <summary>
    ''' Reports the Windows user's home nation by calling kernel32 geographic and locale functions
    ''' through P/Invoke. GeoID gives the nation-class location ID, LCID gives the user's default
    ''' locale ID, and Name feeds both into GetGeoInfo to get that nation's friendly name in the
    ''' user's locale. Nothing is cached, so each call queries Windows again.
    ''' </summary>
    Public Class CurrentLocation

#Region "Constants --------------------------------------------------------"

        ''' <summary>
        ''' Passed to GetUserGeoID so the lookup returns the nation-level location rather than
        ''' another geographic class.
        ''' </summary>
        Private Const GEOCLASS_NATION As Int32 = 16

        ' The Windows API GEOID values are documented at:
        '     http://msdn2.microsoft.com/en-us/library/aa913994.aspx

        Private Const GEO_NATION As Int32 = 1
        Private Const GEO_LATITUDE As Int32 = 2
        Private Const GEO_LONGITUDE As Int32 = 3
        Private Const GEO_ISO2 As Int32 = 4
        Private Const GEO_ISO3 As Int32 = 5
        Private Const GEO_RFC1766 As Int32 = 6
        Private Const GEO_LCID As Int32 = 7
        Private Const GEO_FRIENDLYNAME As Int32 = 8
        Private Const GEO_OFFICIALNAME As Int32 = 9
        Private Const GEO_TIMEZONES As Int32 = 10      ' NT5.1 or higher
        Private Const GEO_OFFICIALLANGUAGES As Int32 = 11   ' NT5.1 or higher

#End Region

#Region "DllImports -------------------------------------------------------"

        ' To get the current Geographic user location,
        ' use the GetUserGeoID function.

        <DllImport("kernel32.dll")> _
        Private Shared Function GetUserGeoID(ByVal geoId As Int32) As Int32
        End Function

        ''' <summary>
        ''' GetGeoInfo writes the requested item for geoid into lpGeoData, up to cchData characters,
        ''' in the language given by langid.
        ''' </summary>
        <DllImport("kernel32.dll")> _
        Private Shared Function GetGeoInfo(ByVal geoid As Int32, _
                ByVal GeoType As Int32, _
                ByVal lpGeoData As StringBuilder, _
                ByVal cchData As Int32, _
                ByVal langid As Int32) As Int32
        End Function

        <DllImport("kernel32.dll")> _
        Private Shared Function GetUserDefaultLCID() As Int32
        End Function

#End Region

#Region "Public TextLocation Methods / Functions --------------------------"

        ' Method: Name
        ' -----------------------------------------------------------------
        Public Shared Function Name() As String

            ' The same nation ID that GeoID returns, and the user's locale, which controls the
            ' language the name comes back in.
            Dim nCurrentGeoID As Int32 = GetUserGeoID(GEOCLASS_NATION)
            Dim nLCID As Int32 = GetUserDefaultLCID()
            ' The capacity is passed to GetGeoInfo as the buffer size, so a name longer than the
            ' buffer is not written.
            Dim sb As New StringBuilder(50)

            ' The return value is not checked, so if nothing is written, Name returns an empty
            ' string.
            GetGeoInfo(nCurrentGeoID, GEO_FRIENDLYNAME, sb, sb.Capacity, nLCID)

            Name = sb.ToString()

        End Function

        ' Method: GeoID
        ' -----------------------------------------------------------------
        Public Shared Function GeoID() As Int32

            Return GetUserGeoID(GEOCLASS_NATION)

        End Function

        ' Method: LCID
        ' -----------------------------------------------------------------
        Public Shared Function LCID() As Int32

            Return GetUserDefaultLCID()

        End Function

#End Region

    End Class
End Namespace
