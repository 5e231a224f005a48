Imports Microsoft.Win32
Imports System.Security.AccessControl


Namespace Utility
''' <summary>
''' Every path is forced under Software\BelviMex of the chosen hive. Readers fall back to the
''' caller's default on any failure, and writers and deleters swallow failures silently.
''' </summary>
Public Class Registry
  ' **********************************************************************
  '  Class         : Registry.vb
  '  Parent class  : system.object
  '
  '  Description   : Provides wrappers for common registry activity.
  ' **********************************************************************
  Public Enum HiveConstants
    LocalMachine
    CurrentUser
  End Enum

  ''' <summary>
  ''' Gets a value from the registry.
  ''' </summary>
  ''' <param name="Hive">The registry hive to access: Local machine or current user.</param>
  ''' <param name="KeyPath">The registry key path.</param>
  ''' <param name="ValueName">The value or data name to access.</param>
  ''' <param name="DefaultValue">The value to return in case registry fails.</param>
  ''' <returns>The value from the registry.</returns>
  Public Shared Function GetValue(Of T)(ByVal Hive As HiveConstants, ByVal KeyPath As String, ByVal ValueName As String, ByVal DefaultValue As T) As T
    ' Zero means no characters are trimmed from the value.
    Return GetValue(Of T)(Hive, KeyPath, ValueName, 0, DefaultValue)
  End Function

  ''' <summary>
  ''' Gets a value from the registry.
  ''' </summary>
  ''' <param name="Hive">The registry hive to access: Local machine or current user.</param>
  ''' <param name="KeyPath">The registry key path.</param>
  ''' <param name="ValueName">The value or data name to access.</param>
  ''' <param name="TruncateValueLength">The number of characters to remove from 
  ''' the string value before it is returned. When trailing characters are needed 
  ''' to be removed from a string value. Common for dealing with strings that v
  ''' where troupled.</param>
  ''' <param name="DefaultValue">The value to return in case registry fails.</param>
  ''' <returns>The value from the registry.</returns>
  ''' <remarks>If using this overload to access a string value, remember to specify
  ''' TruncateValueLength = 1 to remove the trialing '\0' character.</remarks>
  Public Shared Function GetValue(Of T)(ByVal Hive As HiveConstants, ByVal KeyPath As String, ByVal ValueName As String, ByVal TruncateValueLength As Integer, ByVal DefaultValue As T) As T
    Dim RegistryHive As RegistryKey = Nothing
    ' Only the two listed hives are accepted. An undefined enum value throws here, before the Try,
    ' so it reaches the caller even from GetValue.
    Select Case Hive
      Case HiveConstants.LocalMachine
        RegistryHive = Microsoft.Win32.Registry.LocalMachine
      Case HiveConstants.CurrentUser
        RegistryHive = Microsoft.Win32.Registry.CurrentUser
      Case Else
        Throw New ArgumentException("Invalid Parameter", "[Hive]")
    End Select

    Dim RegistryKey As RegistryKey = Nothing

    Try

      ' Clean up the key path and format value name
      KeyPath = CleanKeyPathArgument(KeyPath)

      ' Open the registry key
      RegistryKey = RegistryHive.OpenSubKey(KeyPath, RegistryKeyPermissionCheck.ReadSubTree, RegistryRights.QueryValues)
      ' A missing key is not an error; the caller's default comes back.
      If RegistryKey Is Nothing Then Return DefaultValue

      ' Get the value from the registry, first check if value is a size and 
      ' handle it, if necessary. Check for System.Drawing.Size: Why not compare 
      ' GetType(T).ToString() or use IsTypeOf()? In Type because an exception can 
      ' occour due to parameter T is generic and Size can not be defined when T 
      ' is a reference type, such as class
      If GetType(T) Is GetType(Drawing.Size) Then
        ' Stored as "Width,Height". For example, "800,600" gives Size(800, 600). A missing value
        ' leaves StringRep Nothing, Split throws, and the outer Catch returns DefaultValue.
        Dim StringRep As String = CStr(RegistryKey.GetValue(ValueName))
        Dim StringValues() = StringRep.Split(","c)

        ' Intercept exceptions from computeration so the value will come back 
        ' as Nothing instead of an exception.
        Dim TemporaryReturn As Object = Nothing

        Try
          ' A malformed value gives Size(0, 0), not DefaultValue. For example, "800" or "a,b"
          ' gives (0, 0), while "1,2,3" gives (1, 2) because extra parts are ignored.
          TemporaryReturn = New Drawing.Size(CInt(StringValues(0)), CInt(StringValues(1)))
        Catch ex As Exception
          TemporaryReturn = New Drawing.Size(0, 0)
        End Try

        ' Going through Object lets the compiler accept the cast to the generic T.
        Return CType(TemporaryReturn, T)

        ' Check for System.Drawing.Point and handle it, if necessary
      ElseIf GetType(T) Is GetType(Drawing.Point) Then
        Dim StringRep As String = CStr(RegistryKey.GetValue(ValueName))
        Dim StringValues() = StringRep.Split(","c)

        ' Intercept exceptions from computeration so the value will come back 
        ' as Nothing instead of an exception.
        Dim TemporaryReturn As Object = Nothing

        Try
          ' Same parsing as for Size. "10,20" gives Point(10, 20), and anything malformed gives
          ' (0, 0).
          TemporaryReturn = New Drawing.Point(CInt(StringValues(0)), CInt(StringValues(1)))
        Catch ex As Exception
          TemporaryReturn = New Drawing.Point(0, 0)
        End Try

        Return CType(TemporaryReturn, T)

        ' Check if type is an enumeration and convert from string value
      ElseIf GetType(T).IsEnum Then
        Dim RegistryString As String = CStr(RegistryKey.GetValue(ValueName))

        ' Matches by member name, case-sensitively, not by number. Stored text "Running" finds the
        ' member named Running, while "4" finds nothing and returns DefaultValue.
        Dim EnumValues() As T = CType(System.Enum.GetValues(GetType(T)), T())
        For Each EnumValue As Object In EnumValues
          If EnumValue.ToString() = RegistryString Then
            Return CType(EnumValue, T)
          End If
        Next

        Return DefaultValue
      End If

      ' The value is not a size, so treat it normally
      Dim ValueKind As RegistryValueKind = RegistryKey.GetValueKind(ValueName)
      ' A QWord value fails this check, and the Catch turns it into DefaultValue.
      AssertValueKindArgumentSupported(ValueKind)
      Dim RegistryValue = RegistryKey.GetValue(ValueName)

      ' Truncation converts to String first, so it only suits string data. For example, "abc" &
      ' ChrW(0) with length 1 gives "abc". A length longer than the string throws, and
      ' DefaultValue is returned.
      If TruncateValueLength > 0 Then
        Dim StringValue As String = CStr(RegistryValue)
        StringValue = StringValue.Substring(0, StringValue.Length - TruncateValueLength)
        RegistryValue = StringValue
      End If

      ' If the stored data cannot be converted to T, the cast throws and DefaultValue is returned.
      Dim ReturnValue = CType(RegistryValue, T)
      ' This applies only to reference types; a value type never compares as Nothing here.
      If ReturnValue Is Nothing Then ReturnValue = DefaultValue

      Return ReturnValue

    Catch e As Exception
      Return DefaultValue
    Finally
      ' Each Close has its own Try, so a failure closing the key still lets the hive be closed,
      ' and nothing escapes the Finally to replace the return value.
      Try
        If Not RegistryKey Is Nothing Then
          RegistryKey.Close()
        End If

      Catch ex As Exception
      End Try

      Try
        If Not RegistryHive Is Nothing Then
          RegistryHive.Close()
        End If

      Catch ex As Exception
      End Try
    End Try
  End Function

  ''' <summary>
  ''' Sets a value in the registry.
  ''' </summary>
  ''' <param name="Hive">The registry hive to access: Local machine or current user.</param>
  ''' <param name="KeyPath">The registry key path.</param>
  ''' <param name="ValueName">The value or data name to access.</param>
  ''' <param name="Value">The value to write to the registry.</param>
  ''' <remarks></remarks>
  Public Shared Sub SetValue(Of T)(ByVal Hive As HiveConstants, ByVal KeyPath As String, ByVal ValueName As String, ByVal Value As T)
    ' String is the default kind, so an enum is written as its member name, which is the form
    ' GetValue matches on.
    SetValue(Of T)(Hive, KeyPath, ValueName, Value, RegistryValueKind.String)
  End Sub

  ''' <summary>
  ''' Sets a value in the registry.
  ''' </summary>
  ''' <param name="Hive">The registry hive to access: Local machine or current user.</param>
  ''' <param name="KeyPath">The registry key path.</param>
  ''' <param name="ValueName">The value or data name to access.</param>
  ''' <param name="Value">The value to write to the registry.</param>
  ''' <param name="ValueKind">The data type of the written value.</param>
  ''' <remarks></remarks>
  Public Shared Sub SetValue(Of T)(ByVal Hive As HiveConstants, ByVal KeyPath As String, ByVal ValueName As String, ByVal Value As T, ByVal ValueKind As RegistryValueKind)
    ' Checked before the Try, so an unsupported kind throws to the caller instead of being
    ' swallowed.
    AssertValueKindArgumentSupported(ValueKind)
    Dim RegistryHive As RegistryKey = Nothing
    Select Case Hive
      Case HiveConstants.LocalMachine
        RegistryHive = Microsoft.Win32.Registry.LocalMachine
      Case HiveConstants.CurrentUser
        RegistryHive = Microsoft.Win32.Registry.CurrentUser
      Case Else
        Throw New ArgumentException("Invalid Parameter", "[Hive]")
    End Select

    Dim RegistryKey As RegistryKey = Nothing

    ' Any failure opening or writing is swallowed, so the caller cannot tell that a write did not
    ' happen.
    Try

      ' Clean up the key path and format value name
      KeyPath = CleanKeyPathArgument(KeyPath)

      ' Open the registry key
      RegistryKey = RegistryHive.CreateSubKey(KeyPath)

      ' Set the value in the registry, first check if value is a System.Drawing.Size
      If GetType(T) Is GetType(Drawing.Size) Then
        Dim TemporaryStorage As Object = Value
        Dim Size As Drawing.Size = CType(TemporaryStorage, Drawing.Size)
        ' Written as "Width,Height" with no spaces, the form GetValue splits on the comma.
        Dim SizeString As String = Size.Width & "," & Size.Height
        RegistryKey.SetValue(ValueName, SizeString, ValueKind)

        ' Check if value is System.Drawing.Point
      ElseIf GetType(T) Is GetType(Drawing.Point) Then
        Dim TemporaryStorage As Object = Value
        Dim Point As Drawing.Point = CType(TemporaryStorage, Drawing.Point)
        Dim PointString As String = Point.X & "," & Point.Y
        RegistryKey.SetValue(ValueName, PointString, ValueKind)

      ElseIf ValueKind = RegistryValueKind.String Then
        ' Written as its text, as Windows does for a non-string value given the String kind (Mono
        ' refuses the conversion).
        RegistryKey.SetValue(ValueName, Value.ToString(), ValueKind)
      Else
        ' The value must be storable as ValueKind, otherwise SetValue throws and the Catch below
        ' swallows it.
        RegistryKey.SetValue(ValueName, Value, ValueKind)
      End If

    Catch e As Exception
    Finally
      Try
        If Not RegistryKey Is Nothing Then RegistryKey.Close()
      Catch ex As Exception
      End Try

      Try
        If Not RegistryHive Is Nothing Then RegistryHive.Close()
      Catch ex As Exception
      End Try
    End Try
  End Sub

  ''' <summary>
  ''' Deletes a value from the registry.
  ''' </summary>
  ''' <param name="Hive">The registry hive to access: Local machine or current user.</param>
  ''' <param name="KeyPath">The registry key path.</param>
  ''' <param name="ValueName">The value or data name to access.</param>
  ''' <remarks></remarks>
  Public Shared Sub DeleteValue(ByVal Hive As HiveConstants, ByVal KeyPath As String, ByVal ValueName As String)
    Dim RegistryHive As RegistryKey = Nothing
    Select Case Hive
      Case HiveConstants.LocalMachine
        RegistryHive = Microsoft.Win32.Registry.LocalMachine
      Case HiveConstants.CurrentUser
        RegistryHive = Microsoft.Win32.Registry.CurrentUser
      Case Else
        Throw New ArgumentException("Invalid Parameter", "[Hive]")
    End Select

    Dim RegistryKey As RegistryKey = Nothing

    ' A missing key leaves RegistryKey Nothing and a missing value makes DeleteValue throw. Both
    ' end in the empty Catch, so deleting something absent is silent.
    Try
      ' Clean up the key path and format value name
      KeyPath = CleanKeyPathArgument(KeyPath)

      ' Open the registry key for deletion of the value name
      RegistryKey = RegistryHive.OpenSubKey(KeyPath, True)

      ' Delete the value from the registry
      RegistryKey.DeleteValue(ValueName)

    Catch ex As Exception
    Finally
      ' Kept in its own Try because RegistryKey is Nothing when the key could not be opened.
      Try
        RegistryKey.Close()
      Catch ex As Exception
      End Try

      Try
        RegistryHive.Close()
      Catch ex As Exception
      End Try
    End Try
  End Sub

  ''' <summary>
  ''' Deletes a registry key and all of it's data and subkeys.
  ''' </summary>
  ''' <param name="Hive">The registry hive to access: Local machine or current user.</param>
  ''' <param name="KeyPath">The registry key path.</param>
  ''' <remarks></remarks>
  Public Shared Sub DeleteKey(ByVal Hive As HiveConstants, ByVal KeyPath As String)
    ' These inputs would otherwise clean to Software\BelviMex itself and make the root branch the
    ' deletion target.
    If KeyPath Is Nothing Then Return
    If KeyPath.Length = 0 Then Return
    If KeyPath = "\" Then Return

    Dim RegistryHive As RegistryKey = Nothing
    Select Case Hive
      Case HiveConstants.LocalMachine
        RegistryHive = Microsoft.Win32.Registry.LocalMachine
      Case HiveConstants.CurrentUser
        RegistryHive = Microsoft.Win32.Registry.CurrentUser
      Case Else
        Throw New ArgumentException("Invalid Parameter", "[Hive]")
    End Select

    Dim RegistryKey As RegistryKey = Nothing

    Try

      ' Clean up the key path and format value name
      KeyPath = CleanKeyPathArgument(KeyPath)

      ' Cut out the parent key
      Dim PartialKeyPath As String = ""
      ' The cleaned path always contains a backslash, so SlashPosition is never -1. For example,
      ' "Software\BelviMex\Forms\Main" opens "Software\BelviMex\Forms" writable and deletes
      ' "Main".
      Dim SlashPosition As Integer = KeyPath.LastIndexOf("\")
      PartialKeyPath = KeyPath.Substring(SlashPosition + 1, KeyPath.Length - SlashPosition - 1)
      KeyPath = KeyPath.Substring(0, SlashPosition)

      ' Open the registry key
      RegistryKey = RegistryHive.OpenSubKey(KeyPath, True)

      ' Delete the key
      RegistryKey.DeleteSubKeyTree(PartialKeyPath)

    Catch ex As Exception
    Finally
      Try
        RegistryKey.Close()
      Catch ex As Exception
      End Try

      Try
        RegistryHive.Close()
      Catch ex As Exception
      End Try
    End Try
  End Sub

  ''' <summary>
  ''' Cleans the key path argument before passing it to Microsoft.Win32.Registry.
  ''' </summary>
  ''' <param name="KeyPath">The key path to clean.</param>
  ''' <returns>The cleaned key path.</returns>
  ''' <remarks>This function makes sure that the key path starts with the BelviMex 
  ''' software registry path.</remarks>
  Private Shared Function CleanKeyPathArgument(ByVal KeyPath As String) As String
    ' A Nothing path throws on Trim. Forward slashes are trimmed at the ends first, so only inner
    ' ones throw. "Forms\Main", "\Software\BelviMex\Forms\Main\" and
    ' "Software\BelviMex\Forms\Main" all become "Software\BelviMex\Forms\Main".
    Const RootRegistryPath As String = "Software\BelviMex"

    ' Strip extra whitespace
    KeyPath = KeyPath.Trim()

    ' Strip extra slashes at begining and end
    KeyPath = KeyPath.Trim(New Char() {"\"c, "/"c})

    ' Ensure path separator
    If KeyPath.Contains("/") Then Throw New ArgumentException("Argument contains invalid path separator", "KeyPath")

    ' Strip BelviMex path if it exists in the beginning
    If KeyPath.StartsWith(RootRegistryPath) Then KeyPath = KeyPath.Substring(RootRegistryPath.Length)

    ' Strip extra slashes at begining and end
    KeyPath = KeyPath.Trim(New Char() {"\"c, "/"c})

    ' Add the BelviMex path
    If KeyPath.Trim().Length = 0 Then
      KeyPath = "Software\BelviMex"
    Else
      KeyPath = "Software\BelviMex\" & KeyPath
    End If

    Return KeyPath
  End Function

  ''' <summary>
  ''' Only these five kinds pass, and QWord, None and Unknown throw. In SetValue the exception
  ''' reaches the caller; in GetValue the Catch turns it into DefaultValue.
  ''' </summary>
  Private Shared Sub AssertValueKindArgumentSupported(ByVal ValueKind As RegistryValueKind)
    Select Case ValueKind
      Case RegistryValueKind.String, _
           RegistryValueKind.DWord, _
           RegistryValueKind.ExpandString, _
           RegistryValueKind.MultiString, _
           RegistryValueKind.Binary
        ' Passed test, allow call to be executed
      Case Else
        Throw New ArgumentOutOfRangeException("ValueKind", "Value not supported")
    End Select
  End Sub
End Class
End Namespace
