''' <summary>
''' Creates the instrument driver through its COM interop class and prints the driver's own
''' identity. It then initializes a session and prints the instrument's model, firmware and serial
''' number, and reads the instrument's error queue until it is empty. Any exception in that sequence
''' is printed rather than rethrown, so the driver is still closed afterwards if initialization
''' succeeded.
''' </summary>
Module Module1

    Sub Main()

        'define variables
        Dim Drvr As Agilent.AgilentU2701A.Interop.AgilentU2701A = New Agilent.AgilentU2701A.Interop.AgilentU2701AClass
        Dim RsrcName As String = "USB0::2391::10520::MY00000075::0::INSTR"
        Dim DoIdQuery As Boolean = True
        Dim DoReset As Boolean = True
        ' This options string is passed to Initialize along with the resource name. Under the IVI
        ' option convention, Simulate=true runs the driver without real hardware.
        Dim OptionsString As String = "Simulate=true"

        'Attepmt to initialize and perform initial operations
        Try

            Console.WriteLine("Identifier       : " & Drvr.Identity.Identifier)
            Console.WriteLine("Revision         : " & Drvr.Identity.Revision)
            Console.WriteLine("Description      : " & Drvr.Identity.Description)

            Drvr.Initialize(RsrcName, DoIdQuery, DoReset, OptionsString)
            Console.WriteLine("InstrumentModel  : " & Drvr.Identity.InstrumentModel)
            Console.WriteLine("FirmwareRevision : " & Drvr.Identity.InstrumentFirmwareRevision)
            Console.WriteLine("Serial#          : " & Drvr.System.SerialNumber)

            'read error information from the instument
            ReadInstrumentError(Drvr)

        Catch ex As Exception

            Console.WriteLine()
            Console.WriteLine("Exception Error:")
            Console.WriteLine("  " & ex.Message)

        End Try

        '******************************
        ' Close Instrument Driver
        '******************************

        If (Drvr.Initialized) Then
            Console.WriteLine()
            Console.WriteLine("Closing initialized driver...")
            Drvr.Close()
        End If

        Console.WriteLine()
        Console.Write("Done - Press Enter to Exit ")
        Console.ReadLine()

    End Sub 'Main

    'This call is used to read error information from the instrument 
    Public Sub ReadInstrumentError(ByVal agDrvr As Ivi.Driver.Interop.IIviDriver)

        Dim intVal As Object
        Dim strVal As Object
        ' The value 999 only makes the loop run at least once. ErrorQuery overwrites both
        ' variables on each pass, and the loop ends when the returned error code is 0.
        intVal = 999
        strVal = Nothing
        Console.WriteLine()

        While intVal <> 0
            agDrvr.Utility.ErrorQuery(intVal, strVal)
            Console.WriteLine("ErrorQuery       : {0}, {1}", intVal, strVal)
        End While

    End Sub

End Module
