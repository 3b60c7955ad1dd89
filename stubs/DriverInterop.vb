' Stand-in for the COM interop assemblies of the U2701A IVI-COM driver and of the IVI shared
' components, which this machine lacks. It only simulates a session; it drives no instrument.
Namespace Ivi.Driver.Interop
    Public Interface IIviDriver
        ReadOnly Property Utility As IIviDriverUtility
    End Interface

    Public Interface IIviDriverUtility
        Sub ErrorQuery(ByRef ErrorCode As Integer, ByRef ErrorMessage As String)
    End Interface
End Namespace

Namespace Agilent.AgilentU2701A.Interop
    Public Interface AgilentU2701A
        Inherits Ivi.Driver.Interop.IIviDriver
        ReadOnly Property Identity As AgilentU2701AClass
        ReadOnly Property System As AgilentU2701AClass
        ReadOnly Property Initialized As Boolean
        Sub Initialize(ResourceName As String, IdQuery As Boolean, Reset As Boolean, OptionString As String)
        Sub Close()
    End Interface

    ' One object serves the driver, its Identity, System and Utility.
    Public Class AgilentU2701AClass
        Implements AgilentU2701A, Ivi.Driver.Interop.IIviDriverUtility

        Public Identifier As String = "AgilentU2701A", Revision As String = "1.0 (stand-in)"
        Public Description As String = "Stand-in for the U2701A IVI-COM driver"
        Public InstrumentModel, InstrumentFirmwareRevision, SerialNumber As String
        Public ReadOnly Property Identity As AgilentU2701AClass = Me Implements AgilentU2701A.Identity
        Public ReadOnly Property System As AgilentU2701AClass = Me Implements AgilentU2701A.System
        Public ReadOnly Property Utility As Ivi.Driver.Interop.IIviDriverUtility = Me Implements AgilentU2701A.Utility
        Public Property Initialized As Boolean Implements AgilentU2701A.Initialized

        ''' <summary>
        ''' Initialize ignores IdQuery and Reset here, whereas an IVI driver uses them to query the
        ''' instrument's identity and to reset it; any option string without Simulate=true throws
        ''' instead of opening a real session.
        ''' </summary>
        Public Sub Initialize(ResourceName As String, IdQuery As Boolean, Reset As Boolean, OptionString As String) Implements AgilentU2701A.Initialize
            If Not OptionString.Replace(" ", "").Split(","c).Contains("simulate=true", StringComparer.OrdinalIgnoreCase) Then
                Throw New InvalidOperationException("No instrument is attached; only Simulate=true sessions open")
            End If
            ' Resource: USB0::vendor::product::SERIAL::interface::INSTR
            SerialNumber = ResourceName.Split("::")(3)
            InstrumentModel = "U2701A"
            InstrumentFirmwareRevision = "Simulated"
            Initialized = True
        End Sub

        Public Sub Close() Implements AgilentU2701A.Close
            Initialized = False
        End Sub

        ' The simulated instrument's error queue is always empty.
        Public Sub ErrorQuery(ByRef ErrorCode As Integer, ByRef ErrorMessage As String) Implements Ivi.Driver.Interop.IIviDriverUtility.ErrorQuery
            ErrorCode = 0
            ErrorMessage = "No error"
        End Sub
    End Class
End Namespace
