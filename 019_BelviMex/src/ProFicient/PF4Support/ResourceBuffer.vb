' Holds one instance of each of twenty interop types from BelviMex.Interop.quameTo. Each instance
' is created only when its read-only property is first read, and every later read returns that
' same instance. Clear resets the contents of whichever instances exist without dropping them, so
' callers can reuse the buffer between operations. Dispose walks the same set and passes each
' created instance to Marshal.ReleaseComObject, and a flag makes later Dispose calls do nothing.
' Fields never read through their property stay Nothing, so neither Clear nor the release pass
' touches them.
Imports System.Runtime.InteropServices

Namespace ProFicient.PF4Support

    ''' <summary>
    ''' Lazy loads and clears IDEF object references. Eliminates props boilerplate.
    ''' </summary>
    Public Class ResourceBuffer
        Implements IDisposable

#Region "Members"

        ''' <summary>
        ''' Each field starts as Nothing and is assigned only by its matching getter below. Within
        ''' this class, only Clear, ReleaseObjects and the getters read these fields.
        ''' </summary>
        Private moPartGrp As BelviMex.Interop.quameTo.PartGrp
        Private moPartDat As BelviMex.Interop.quameTo.PartDat
        Private moPartRev As BelviMex.Interop.quameTo.PartRev
        Private moPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp
        Private moPrcsDat As BelviMex.Interop.quameTo.PrcsDat
        Private moTestGrp As BelviMex.Interop.quameTo.TestGrp
        Private moTestDat As BelviMex.Interop.quameTo.TestDat
        Private moEmplInf As BelviMex.Interop.quameTo.EmplInf
        Private moJobGrp As BelviMex.Interop.quameTo.JobGrp
        Private moJobDat As BelviMex.Interop.quameTo.JobDat
        Private moPartLot As BelviMex.Interop.quameTo.PartLot
        Private moShftGrp As BelviMex.Interop.quameTo.ShftGrp
        Private moShftDat As BelviMex.Interop.quameTo.ShftDat
        Private moPartSn As BelviMex.Interop.quameTo.PartSn
        Private moDefGrp As BelviMex.Interop.quameTo.DefGrp
        Private moDefDat As BelviMex.Interop.quameTo.DefDat
        Private moDescGrp As BelviMex.Interop.quameTo.DescGrp
        Private moDescDat As BelviMex.Interop.quameTo.DescDat
        Private moSecuInf As BelviMex.Interop.quameTo.SecuInf
        ''' <summary>
        ''' This field is named moLimType while its property is LimTyp, so any search that pairs
        ''' fields with properties by name must allow for the extra letter.
        ''' </summary>
        Private moLimType As BelviMex.Interop.quameTo.LimTyp

#End Region

        ''' <summary>
        ''' Calls each created object's own Clear but keeps the instance, so the next property read
        ''' returns the same object rather than a new one. For example, if only PartGrp and TestDat
        ''' have been read, exactly those two Clear calls run and the other eighteen are skipped.
        ''' </summary>
        Public Sub Clear()

            ' The test reads the field, not the property, because reading the property would
            ' construct a new object only to clear it at once.
            If Not moPartGrp Is Nothing Then moPartGrp.Clear()
            If Not moPartDat Is Nothing Then moPartDat.Clear()
            If Not moPartRev Is Nothing Then moPartRev.Clear()
            If Not moPrcsGrp Is Nothing Then moPrcsGrp.Clear()
            If Not moPrcsDat Is Nothing Then moPrcsDat.Clear()
            If Not moTestGrp Is Nothing Then moTestGrp.Clear()
            If Not moTestDat Is Nothing Then moTestDat.Clear()
            If Not moEmplInf Is Nothing Then moEmplInf.Clear()
            If Not moJobGrp Is Nothing Then moJobGrp.Clear()
            If Not moJobDat Is Nothing Then moJobDat.Clear()
            If Not moPartLot Is Nothing Then moPartLot.Clear()
            If Not moShftGrp Is Nothing Then moShftGrp.Clear()
            If Not moShftDat Is Nothing Then moShftDat.Clear()
            If Not moPartSn Is Nothing Then moPartSn.Clear()
            If Not moDefGrp Is Nothing Then moDefGrp.Clear()
            If Not moDefDat Is Nothing Then moDefDat.Clear()
            If Not moDescGrp Is Nothing Then moDescGrp.Clear()
            If Not moDescDat Is Nothing Then moDescDat.Clear()
            If Not moSecuInf Is Nothing Then moSecuInf.Clear()
            If Not moLimType Is Nothing Then moLimType.Clear()
        End Sub
        ''' <summary>
        ''' Calls Marshal.ReleaseComObject once on each created COM object, which lowers its runtime
        ''' wrapper's reference count. It is reached only through Dispose, and only on the first
        ''' call because of the disposedValue guard.
        ''' </summary>
        Private Sub ReleaseObjects()
            ' As in Clear, the field is tested instead of the property, so disposing never creates
            ' an object only to release it.
            If Not moPartGrp Is Nothing Then Marshal.ReleaseComObject(moPartGrp)
            If Not moPartDat Is Nothing Then Marshal.ReleaseComObject(moPartDat)
            If Not moPartRev Is Nothing Then Marshal.ReleaseComObject(moPartRev)
            If Not moPrcsGrp Is Nothing Then Marshal.ReleaseComObject(moPrcsGrp)
            If Not moPrcsDat Is Nothing Then Marshal.ReleaseComObject(moPrcsDat)
            If Not moTestGrp Is Nothing Then Marshal.ReleaseComObject(moTestGrp)
            If Not moTestDat Is Nothing Then Marshal.ReleaseComObject(moTestDat)
            If Not moEmplInf Is Nothing Then Marshal.ReleaseComObject(moEmplInf)
            If Not moJobGrp Is Nothing Then Marshal.ReleaseComObject(moJobGrp)
            If Not moJobDat Is Nothing Then Marshal.ReleaseComObject(moJobDat)
            If Not moPartLot Is Nothing Then Marshal.ReleaseComObject(moPartLot)
            If Not moShftGrp Is Nothing Then Marshal.ReleaseComObject(moShftGrp)
            If Not moShftDat Is Nothing Then Marshal.ReleaseComObject(moShftDat)
            If Not moPartSn Is Nothing Then Marshal.ReleaseComObject(moPartSn)
            If Not moDefGrp Is Nothing Then Marshal.ReleaseComObject(moDefGrp)
            If Not moDefDat Is Nothing Then Marshal.ReleaseComObject(moDefDat)
            If Not moDescGrp Is Nothing Then Marshal.ReleaseComObject(moDescGrp)
            If Not moDescDat Is Nothing Then Marshal.ReleaseComObject(moDescDat)
            If Not moSecuInf Is Nothing Then Marshal.ReleaseComObject(moSecuInf)
            If Not moLimType Is Nothing Then Marshal.ReleaseComObject(moLimType)
        End Sub

#Region "Object Loading Getters"

        ''' <summary>
        ''' Every property in this region follows the same lazy pattern. The first read constructs
        ''' the interop object with New and stores it in the field, and later reads return that
        ''' stored instance. Two callers reading PartGrp therefore share one object and see each
        ''' other's changes to it.
        ''' </summary>
        Public ReadOnly Property PartGrp() As BelviMex.Interop.quameTo.PartGrp
            Get
                ' Nothing is the only trigger for construction. If the constructor throws, the
                ' assignment never happens and the field stays Nothing, so the next read tries
                ' again.
                If moPartGrp Is Nothing Then moPartGrp = New BelviMex.Interop.quameTo.PartGrp
                Return moPartGrp
            End Get
        End Property
        ''' <summary>
        ''' Same pattern as PartGrp. Each remaining getter differs only in the type it constructs
        ''' and the field it fills.
        ''' </summary>
        Public ReadOnly Property PartDat() As BelviMex.Interop.quameTo.PartDat
            Get
                If moPartDat Is Nothing Then moPartDat = New BelviMex.Interop.quameTo.PartDat
                Return moPartDat
            End Get
        End Property
        Public ReadOnly Property PartRev() As BelviMex.Interop.quameTo.PartRev
            Get
                If moPartRev Is Nothing Then moPartRev = New BelviMex.Interop.quameTo.PartRev
                Return moPartRev
            End Get
        End Property
        Public ReadOnly Property PrcsGrp() As BelviMex.Interop.quameTo.PrcsGrp
            Get
                If moPrcsGrp Is Nothing Then moPrcsGrp = New BelviMex.Interop.quameTo.PrcsGrp
                Return moPrcsGrp
            End Get
        End Property
        Public ReadOnly Property PrcsDat() As BelviMex.Interop.quameTo.PrcsDat
            Get
                If moPrcsDat Is Nothing Then moPrcsDat = New BelviMex.Interop.quameTo.PrcsDat
                Return moPrcsDat
            End Get
        End Property
        Public ReadOnly Property TestGrp() As BelviMex.Interop.quameTo.TestGrp
            Get
                If moTestGrp Is Nothing Then moTestGrp = New BelviMex.Interop.quameTo.TestGrp
                Return moTestGrp
            End Get
        End Property
        Public ReadOnly Property TestDat() As BelviMex.Interop.quameTo.TestDat
            Get
                If moTestDat Is Nothing Then moTestDat = New BelviMex.Interop.quameTo.TestDat
                Return moTestDat
            End Get
        End Property
        Public ReadOnly Property EmplInf() As BelviMex.Interop.quameTo.EmplInf
            Get
                If moEmplInf Is Nothing Then moEmplInf = New BelviMex.Interop.quameTo.EmplInf
                Return moEmplInf
            End Get
        End Property
        Public ReadOnly Property JobGrp() As BelviMex.Interop.quameTo.JobGrp
            Get
                If moJobGrp Is Nothing Then moJobGrp = New BelviMex.Interop.quameTo.JobGrp
                Return moJobGrp
            End Get
        End Property
        Public ReadOnly Property JobDat() As BelviMex.Interop.quameTo.JobDat
            Get
                If moJobDat Is Nothing Then moJobDat = New BelviMex.Interop.quameTo.JobDat
                Return moJobDat
            End Get
        End Property
        Public ReadOnly Property PartLot() As BelviMex.Interop.quameTo.PartLot
            Get
                If moPartLot Is Nothing Then moPartLot = New BelviMex.Interop.quameTo.PartLot
                Return moPartLot
            End Get
        End Property
        Public ReadOnly Property ShftGrp() As BelviMex.Interop.quameTo.ShftGrp
            Get
                If moShftGrp Is Nothing Then moShftGrp = New BelviMex.Interop.quameTo.ShftGrp
                Return moShftGrp
            End Get
        End Property
        Public ReadOnly Property ShftDat() As BelviMex.Interop.quameTo.ShftDat
            Get
                If moShftDat Is Nothing Then moShftDat = New BelviMex.Interop.quameTo.ShftDat
                Return moShftDat
            End Get
        End Property
        Public ReadOnly Property PartSn() As BelviMex.Interop.quameTo.PartSn
            Get
                If moPartSn Is Nothing Then moPartSn = New BelviMex.Interop.quameTo.PartSn
                Return moPartSn
            End Get
        End Property
        Public ReadOnly Property DefGrp() As BelviMex.Interop.quameTo.DefGrp
            Get
                If moDefGrp Is Nothing Then moDefGrp = New BelviMex.Interop.quameTo.DefGrp
                Return moDefGrp
            End Get
        End Property
        Public ReadOnly Property DefDat() As BelviMex.Interop.quameTo.DefDat
            Get
                If moDefDat Is Nothing Then moDefDat = New BelviMex.Interop.quameTo.DefDat
                Return moDefDat
            End Get
        End Property
        Public ReadOnly Property DescGrp() As BelviMex.Interop.quameTo.DescGrp
            Get
                If moDescGrp Is Nothing Then moDescGrp = New BelviMex.Interop.quameTo.DescGrp
                Return moDescGrp
            End Get
        End Property
        Public ReadOnly Property DescDat() As BelviMex.Interop.quameTo.DescDat
            Get
                If moDescDat Is Nothing Then moDescDat = New BelviMex.Interop.quameTo.DescDat
                Return moDescDat
            End Get
        End Property
        Public ReadOnly Property SecuInf() As BelviMex.Interop.quameTo.SecuInf
            Get
                If moSecuInf Is Nothing Then moSecuInf = New BelviMex.Interop.quameTo.SecuInf
                Return moSecuInf
            End Get
        End Property
        ''' <summary>
        ''' This property is backed by moLimType, not a field spelled like the property name, so
        ''' edits here must target that field.
        ''' </summary>
        Public ReadOnly Property LimTyp() As BelviMex.Interop.quameTo.LimTyp
            Get
                If moLimType Is Nothing Then moLimType = New BelviMex.Interop.quameTo.LimTyp
                Return moLimType
            End Get
        End Property

#End Region

#Region "IDisposable"

        ''' <summary>
        ''' Set by the first Dispose call and never reset afterward. It marks the buffer as already
        ''' released.
        ''' </summary>
        Private disposedValue As Boolean = False        ' To detect redundant calls

        ''' <summary>
        ''' Overridable so a derived class can add its own cleanup and then call this base version
        ''' to release the interop objects.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Only the first call reaches ReleaseObjects. A second Dispose finds disposedValue
            ' True and skips the release pass, so no object is passed to ReleaseComObject twice
            ' through this path.
            If Not Me.disposedValue Then
                ReleaseObjects()
            End If
            ' Placed after ReleaseObjects, so the flag is set only once the release pass has
            ' returned.
            Me.disposedValue = True
        End Sub

        ''' <summary>
        ''' Public entry point used by Using blocks and explicit cleanup. It runs the release
        ''' through the overridable overload so derived classes take part.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            ' Tells the garbage collector not to run a finalizer for this instance, since the
            ' release has already happened here.
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class

End Namespace
