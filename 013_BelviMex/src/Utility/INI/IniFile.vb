Option Strict On
Option Explicit On
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.IO

Namespace Utility.INI
''' -----------------------------------------------------------------------------
''' <summary>Encapsulates a collection of INI sections.</summary>
''' <remarks>The number of sections may be determined by reading the Count
''' property, which is the number of sections in the collection.</remarks>
''' -----------------------------------------------------------------------------
Public Class Sections
    Implements IEnumerable

#Region " Private "

    ' ========================================================================
    '      VARIABLE DECLARATIONS
    ' ========================================================================

    Private mcolSections As Collection

#End Region

#Region " Public "

    ' ========================================================================
    '      PROPERTIES
    ' ========================================================================

    ''' <summary>Gets the number of sections in the collection.</summary>
    ''' <remarks>The Count property is simply the number of sections stored in
    ''' the Sections collection.</remarks>
    Public ReadOnly Property Count() As Integer
        Get
            ' Count is read live from the Collection, so it reflects every Add, Remove and Clear.
            Count = mcolSections.Count
        End Get
    End Property

    ' ========================================================================
    '      METHODS
    ' ========================================================================

    ''' <summary>Constructs the collection.</summary>
    ''' <remarks>Instantiates the collection object and initializes all private 
    ''' member variables to their starting values.</remarks>
    Sub New()
        ' The collection is created here, so Count is 0 and every loop below is safe on a new,
        ' empty instance.
        mcolSections = New Collection
    End Sub

    ''' <summary>Removes all sections from the collection.</summary>
    ''' <remarks>The Sections.Clear method removes all sections from the 
    ''' collection.</remarks>
    Public Sub Clear()
        ' After Clear, Count is 0, and any index taken earlier is no longer valid.
        mcolSections.Clear()
    End Sub

    ''' <summary>Adds a section to the collection.</summary>
    ''' <param name="item">The section to be added to the collection.</param>
    ''' <returns>True if the section was successfully added to the collection,
    ''' false otherwise.</returns>
    ''' <remarks>The Sections.Add method adds a Section object to the collection. 
    ''' If a section already exists in the collection with the same Section
    ''' SectionName then the add will fail and return false. Sections cannot 
    ''' contain duplicate section names.</remarks>
    Public Function Add(ByVal item As Section) As Boolean

        ' Collection indexes are 1-based, so every loop and bounds check in this class runs from 1
        ' to Count.
        Dim x As Integer
        Dim oSection As Section

        For x = 1 To mcolSections.Count

            oSection = CType(mcolSections(x), Section)
            ' Names are compared with CompareMethod.Text, which ignores case, so "General" and
            ' "GENERAL" count as the same section. StrComp treats Nothing as an empty string, so a
            ' Nothing name matches "".
            If StrComp(oSection.SectionName, item.SectionName, _
                CompareMethod.Text) = 0 Then

                ' A duplicate is rejected without changing the collection. The existing section
                ' keeps its place and its contents.
                Return (False)

            End If

        Next x
        ' The duplicate check is a linear scan, so each Add costs O(Count). New sections go to the
        ' end, which keeps insertion order for Item(index) and For Each.
        mcolSections.Add(item)
        Return (True)

    End Function

    ''' <overloads>Adds a section to the collection.</overloads>
    ''' <summary>Adds a section to the collection.</summary>
    ''' <remarks>The Sections.Add method adds a Section object to the collection. 
    ''' If a section already exists in the collection with the same SectionName 
    ''' then the add will fail and return false. Sections cannot contain duplicate
    ''' section names.</remarks>
    Public Function Add(ByVal SectionName As String) As Boolean
        ' Only the name is set on the new Section. If the name is a duplicate, this Section is
        ' thrown away and the existing one is kept.
        Dim oSection As New Section
        oSection.SectionName = SectionName
        Return (Add(oSection))
    End Function

    ''' <overloads>Removes a section from the collection.</overloads>
    ''' <summary>Removes a section from the collection.</summary>
    ''' <param name="SectionName">The name of the section to be removed from the 
    ''' collection.</param>
    ''' <returns>True if the section was successfully removed from the collection,
    ''' false otherwise.</returns>
    ''' <remarks>The Sections.Remove method removes a section from the collection.
    ''' There are two overloaded versions of the Remove method, the first enables
    ''' you to identify a Section object for removal using its Section name the 
    ''' second enables you to identify the Section object for removal using its 
    ''' position in the collection. </remarks>
    Public Function Remove(ByVal SectionName As String) As Boolean

        Dim x As Integer
        Dim oSection As Section

        For x = 1 To mcolSections.Count

            oSection = CType(mcolSections(x), Section)
            ' This uses the same case-insensitive match as Add, so at most one section can match.
            If StrComp(oSection.SectionName, SectionName, _
                CompareMethod.Text) = 0 Then

                ' The method returns right after removing. The For upper bound was fixed when the
                ' loop started, so continuing would read past the shortened collection.
                mcolSections.Remove(x)
                Return (True)

            End If

        Next x
        ' A name that is not found, including on an empty collection, returns False and changes
        ' nothing.
        Return (False)

    End Function

    ''' <overloads>Removes a section from the collection.</overloads>
    ''' <summary>Removes a value from the collection.</summary>
    ''' <param name="item">The name of the section to be removed from the 
    ''' collection.</param>
    ''' <returns>True if the section was successfully removed from the collection,
    ''' false otherwise.</returns>
    ''' <remarks>The Sections.Remove method removes a section from the collection.
    ''' There are two overloaded versions of the Remove method, the first enables
    ''' you to identify a Section object for removal using its object reference 
    ''' the second enables you to identify the Section object for removal using
    ''' its position in the collection. In the case of Sections.Remove(Section)
    ''' the method obtains the SectionName from the Section object reference and
    ''' then calls the Sections.Remove(String) method. </remarks>
    Public Function Remove(ByVal item As Section) As Boolean

        ' Matching is by name, not by reference. Any section whose name matches case-insensitively
        ' is removed, even a different object from item.
        Return (Remove(item.SectionName))

    End Function

    ''' <overloads>Removes a section from the collection.</overloads>
    ''' <summary>Removes a value from the collection.</summary>
    ''' <param name="index">The index of the section to be removed from the 
    ''' collection.</param>
    ''' <returns>True if the section was successfully removed from the collection,
    ''' false otherwise.</returns>
    ''' <remarks>The Sections.Remove method removes a section from the collection.
    ''' There are two overloaded versions of the Remove method, the first enables
    ''' you to identify a Section object for removal using its Section name the 
    ''' second enables you to identify the Section object for removal using its 
    ''' position in the collection.</remarks>
    Public Function Remove(ByVal index As Integer) As Boolean

        ' Valid indexes are 1 to Count. Zero, negative or too-large values return False instead of
        ' raising an exception from the Collection. For example, with 3 sections, Remove(0) and
        ' Remove(4) both return False.
        If index < 1 Or index > mcolSections.Count Then Return (False)
        ' Later sections shift down by one, so indexes held from before this call become stale.
        mcolSections.Remove(index)
        Return (True)

    End Function

    ''' <overloads>Gets a Section from the collection.</overloads>
    ''' <summary>Gets a Section from the collection.</summary>
    ''' <param name="SectionName">The name of the section to return from the 
    ''' collection.</param>
    ''' <returns>The Section from the collection having a SectionName equal to
    ''' SectionName parameter if the section was successfully identified and
    ''' returned, nothing otherwise</returns>
    ''' <remarks>The Item method enables the client application to locate
    ''' a section in the collection knowing only its SectionName. You may also get
    ''' a Section from the collection by its relative location, Item(Integer).</remarks>
    Public Function Item(ByVal SectionName As String) As Section

        Dim x As Integer
        Dim oSection As Section

        For x = 1 To mcolSections.Count

            oSection = CType(mcolSections(x), Section)
            ' Lookup ignores case, so Item("general") returns the section stored as "General".
            If StrComp(oSection.SectionName, SectionName, _
                CompareMethod.Text) = 0 Then

                Return (oSection)

            End If

        Next x
        ' Returns Nothing rather than throwing, so callers must check the result before using it.
        Return (Nothing)

    End Function

    ''' <overloads>Gets a Section from the collection.</overloads>
    ''' <summary>Gets a Section from the collection.</summary>
    ''' <param name="index">The index of the section to return from the collection.</param>
    ''' <returns>The mcolSections(index) Section from the collection if the 
    ''' section was successfully identified and returned, nothing otherwise.</returns>
    ''' <remarks>The Item method enables the client application to locate
    ''' a section in the collection knowing only its index. You may also get a Section
    ''' from the collection by its SectionName, Item(String).</remarks>
    Public Function Item(ByVal index As Integer) As Section

        ' The bounds match Remove(Integer). An index outside 1 to Count returns Nothing rather
        ' than raising an exception.
        If index < 1 Or index > mcolSections.Count Then Return (Nothing)
        Return (CType(mcolSections(index), Section))

    End Function

    ''' <summary>Creates an enumerator for the collection for iteration.</summary>
    ''' <returns>Returns an enumerator to iterate the collection.</returns>
    ''' <remarks>The GetEnumerator method exposes the collection enumerator object
    ''' enabling you to iterate through a collection using the For Each syntax of
    ''' VB:
    ''' <code>For Each Section In Sections
    ''' '...
    ''' Next</code>
    ''' <para>An enumerator object maintains its own index (or current element). 
    ''' In this way you can access its members with the 'For each' syntax without
    ''' affecting the Index property of the primary object. When you create an 
    ''' iterator you should keep in mind that if the primary object changes 
    ''' (insert, delete item, etc.) you may be required to recreate the iterator 
    ''' to accurately reflect those changes in the object collection.</para></remarks>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

        ' The enumerator yields each item as Object. Under Option Strict the For Each variable
        ' must be declared As Section, or each item must be cast.
        Return (mcolSections.GetEnumerator)

    End Function

#End Region

End Class

''' -----------------------------------------------------------------------------
''' <summary>Forward, reverse and search through an INI file.</summary>
''' <remarks>The IniFile class enables the client application to read and write 
''' values, delete and set comments for sections and values, delete entire 
''' sections and values, and retrieve lists of keys and values as well as 
''' enumerate and search for a specific key name, value name and value name and 
''' value pairs.</remarks>
''' -----------------------------------------------------------------------------
Public Class IniFile

    ''' <summary>
    ''' Each shared operation has its own lock object. Concurrent calls to the same method run one
    ''' at a time, but calls to different methods (for example GetValue and SetValue) do not wait
    ''' for each other.
    ''' </summary>
    Private Shared moGetValueSyncLock As Object = New Object
    Private Shared moSetValueSyncLock As Object = New Object
    Private Shared moDeleteValueSyncLock As Object = New Object
    Private Shared moDeleteKeySyncLock As Object = New Object
    Private Shared moSetCommentSyncLock As Object = New Object
    Private Shared moGetSectionsSyncLock As Object = New Object
    Private Shared moGetSecureValueSyncLock As Object = New Object
    Private Shared moSetSecureValueSyncLock As Object = New Object

    ''' <summary>Retrieves the value of an IniFile key.</summary>
    ''' <param name="KeyPath">The DomainLayer, Infrastructure IniFile KeyPath value from the configuration file.</param>
    ''' <param name="ValueName">The DomainLayer, Infrastructure IniFile ValueName value from the configuration file.</param>
    ''' <param name="DefaultValue">The default value to return if the ValueName is not found.</param>
    ''' <returns>The value if found, or the DefaultValue.</returns>
    ''' <remarks>If the INI file does not exist or you do not have
    ''' read permissions the DefaultValue will be returned. The GetValue
    ''' method is directed to the INIWorker class.
    ''' </remarks>
    Public Shared Function GetValue(Of T)(ByVal Hive As HiveConstants, ByVal KeyPath As String, _
        ByVal ValueName As String, ByVal DefaultValue As T) As T
        SyncLock moGetValueSyncLock
            Dim moINI As INIWorker = Nothing
            Try
                moINI = New INIWorker()
                ' The Finally block still disposes the worker after this Return. Each call builds
                ' a new INIWorker, so no worker state carries over between calls.
                Return (moINI.GetValue(Of T)(Hive, KeyPath, ValueName, DefaultValue))
            Catch loEx As Exception
                Return (DefaultValue)
            Finally
                If Not moINI Is Nothing Then moINI.Dispose()
            End Try
        End SyncLock
    End Function

    ''' <summary>Sets the value of an IniFile key.</summary>
    ''' <param name="KeyPath">The DomainLayer, Infrastructure IniFile KeyPath value from the configuration file.</param>
    ''' <param name="ValueName">The DomainLayer, Infrastructure IniFile ValueName value from the configuration file.</param>
    ''' <param name="Value">The DomainLayer, Infrastructure IniFile new Value to be set.</param>
    ''' <remarks>If the INI file does not exist or you do not have
    ''' write permissions, nothing will occur. A new key and value will be
    ''' created if the key and/or value do not exist. Values will be replaced if
    ''' they already exist. The SetValue method is directed to the 
    ''' INIWorker class.</remarks>
    Public Shared Sub SetValue(Of T)(ByVal Hive As HiveConstants, ByVal KeyPath As String, _
        ByVal ValueName As String, ByVal Value As T)
        SyncLock moSetValueSyncLock
            Dim moINI As INIWorker = Nothing
            Try
                moINI = New INIWorker()
                ' Any exception from the worker is caught and discarded, so the caller gets no
                ' sign that a write failed.
                moINI.SetValue(Of T)(Hive, KeyPath, ValueName, Value)
            Catch loEx As Exception
            Finally
                If Not moINI Is Nothing Then moINI.Dispose()
            End Try
        End SyncLock
    End Sub

    ''' <overloads>Deletes a value from the IniFile.</overloads>
    ''' <summary>Deletes a value from the IniFile.</summary>
    ''' <param name="KeyPath">The DomainLayer, Infrastructure IniFile KeyPath value from the configuration file.</param>
    ''' <param name="ValueName">The DomainLayer, Infrastructure IniFile ValueName value from the configuration file to be deleted.</param>
    ''' <remarks>If the INI file does not exist or you do not have
    ''' write permissions, or the key or value do not exist, nothing will occur.
    ''' The DeleteValue method is directed to the INIWorker class.</remarks>
    Public Shared Sub DeleteValue(ByVal Hive As HiveConstants, ByVal KeyPath As String, ByVal ValueName As String)
        SyncLock moDeleteValueSyncLock
            Dim moINI As INIWorker = Nothing
            Try
                moINI = New INIWorker
                ' Failures are swallowed here, the same as in SetValue.
                moINI.DeleteValue(Hive, KeyPath, ValueName)
            Catch loEx As Exception
            Finally
                If Not moINI Is Nothing Then moINI.Dispose()
            End Try
        End SyncLock
    End Sub


    ''' <overloads>Deletes a section from the IniFile.</overloads>
    ''' <summary>Deletes a section from the IniFile.</summary>
    ''' <param name="KeyPath">The DomainLayer, Infrastructure IniFile KeyPath value from the configuration file to be deleted.</param>
    ''' <remarks>If the INI file does not exist or you do not have write
    ''' permissions, or the key do not exist, nothing will occur. The DeleteKey 
    ''' method is directed to the INIWorker class.</remarks>
    Public Shared Sub DeleteKey(ByVal Hive As HiveConstants, ByVal KeyPath As String)
        SyncLock moDeleteKeySyncLock
            Dim moINI As INIWorker = Nothing
            Try
                moINI = New INIWorker
                ' Failures are swallowed here, the same as in SetValue.
                moINI.DeleteKey(Hive, KeyPath)
            Catch loEx As Exception
            Finally
                If Not moINI Is Nothing Then moINI.Dispose()
            End Try
        End SyncLock
    End Sub

    ''' <summary>Sets or deletes a comment associated with a configuration key or value.</summary>
    ''' <param name="KeyPath">The DomainLayer, Infrastructure IniFile KeyPath value from the configuration file.</param>
    ''' <param name="ValueName">The DomainLayer, Infrastructure IniFile ValueName value from the configuration file.</param>
    ''' <param name="Comment">The DomainLayer, Infrastructure IniFile Comment to be set.</param>
    ''' <remarks>If the INI file does not exist or you do not have write
    ''' permissions, or the key or value do not exist, nothing will occur. Comments
    ''' are always prepended to the section or the name/value pair and are prefixed
    ''' by a semicolon (;). If the Comment parameter is not Nothing the method will
    ''' add the comment. If the Comment parameter is set to Nothing the method will
    ''' delete or replace the existing comment. The SetComment method is directed to
    ''' the INIWorker class.</remarks>
    Public Shared Sub SetComment(ByVal Hive As HiveConstants, ByVal KeyPath As String, _
        ByVal ValueName As String, ByVal Comment As String)
        SyncLock moSetCommentSyncLock
            Dim moINI As INIWorker = Nothing
            Try
                moINI = New INIWorker()
                ' Failures are swallowed here, the same as in SetValue.
                moINI.SetComment(Hive, KeyPath, ValueName, Comment)
            Catch loEx As Exception
            Finally
                If Not moINI Is Nothing Then moINI.Dispose()
            End Try
        End SyncLock
    End Sub

    ''' <summary>Retrieves a list of sections from the IniFile.</summary>
    ''' <returns>A Sections collection containing all of the sections and their
    ''' associated keys, or an empty collection if an error occurs.</returns>
    ''' <remarks>The GetSections method is directed to the INIWorker class.</remarks>
    Public Shared Function GetSections(ByVal Hive As HiveConstants, ByVal KeyPath As String) As Sections
        SyncLock moGetSectionsSyncLock
            Dim moINI As INIWorker = Nothing
            Try
                moINI = New INIWorker()
                ' On success this returns whatever collection the worker builds. Only the Catch
                ' below guarantees a fresh non-Nothing collection.
                Return (moINI.GetSections(Hive, KeyPath))
            Catch loEx As Exception
                ' Callers always get a collection they can iterate. An error shows up as Count =
                ' 0, the same as a file that has no sections.
                Return (New Sections)
            Finally
                If Not moINI Is Nothing Then moINI.Dispose()
            End Try
        End SyncLock
    End Function

    ''' <summary>Retrieves the value of an IniFile key as an encrypted string
    ''' stored in the INI file.</summary>
    ''' <param name="KeyPath">The DomainLayer, Infrastructure IniFile KeyPath value from the configuration file.</param>
    ''' <param name="ValueName">The DomainLayer, Infrastructure IniFile ValueName value from the configuration file.</param>
    ''' <param name="DefaultValue">The default value to return if the ValueName is not found.</param>
    ''' <returns>The value if found, or the DefaultValue.</returns>
    ''' <remarks>If the INI file does not exist or you do not have
    ''' read permissions the DefaultValue will be returned. The GetSecureValue
    ''' method is directed to the INIWorker class.</remarks>
    Public Shared Function GetSecureValue(Of T)(ByVal Hive As HiveConstants, ByVal KeyPath As String, _
        ByVal ValueName As String, ByVal DefaultValue As T) As T
        SyncLock moGetSecureValueSyncLock
            Dim moINI As INIWorker = Nothing
            Try
                moINI = New INIWorker()
                ' The worker is disposed in Finally whether the call returns or throws, so each
                ' call gets its own worker.
                Return (moINI.GetSecureValue(Of T)(Hive, KeyPath, ValueName, DefaultValue))
            Catch loEx As Exception
                Return (DefaultValue)
            Finally
                If Not moINI Is Nothing Then moINI.Dispose()
            End Try
        End SyncLock
    End Function

    ''' <summary>Sets the value of an IniFile key as an encrypted string.</summary>
    ''' <param name="KeyPath">The DomainLayer, Infrastructure IniFile KeyPath value from the configuration file.</param>
    ''' <param name="ValueName">The DomainLayer, Infrastructure IniFile ValueName value from the configuration file.</param>
    ''' <param name="Value">The DomainLayer, Infrastructure IniFile new Value to be set.</param>
    ''' <remarks>If the INI file does not exist or you do not have
    ''' write permissions, nothing will occur. A new key and value will be
    ''' created if the key and/or value do not exist. Values will be replaced if
    ''' they already exist. The SetSecureValue method is directed to the 
    ''' INIWorker class.</remarks>
    Public Shared Sub SetSecureValue(Of T)(ByVal Hive As HiveConstants, ByVal KeyPath As String, _
        ByVal ValueName As String, ByVal Value As T)
        SyncLock moSetSecureValueSyncLock
            Dim moINI As INIWorker = Nothing
            Try
                moINI = New INIWorker()
                ' Exceptions are swallowed, the same as in SetValue.
                moINI.SetSecureValue(Of T)(Hive, KeyPath, ValueName, Value)
            Catch loEx As Exception
            Finally
                If Not moINI Is Nothing Then moINI.Dispose()
            End Try
        End SyncLock
    End Sub

End Class

End Namespace
