' Stand-in for the M2SYS BioPlugIn finger-vein / finger-print scanner control, a device that cannot
' be had here. The finger "presented" to the scanner is the text in the file that the program's
' appSettings key BioScanFile names; no such key (or an empty one) means no scanner is attached.
' Registrations are stored where the program reads them: the PERSON and TEMPLATES tables of the
' database that the program's appSettings key ConnectionString names.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms

Namespace M2SYS.BioPlugIn

    Public Class BioPlugInControl
        Inherits Control

        Public Event OnIdentification(ByVal sender As Object, ByVal data As OnIdentificationEventArgs)
        Public Event OnRegistration(ByVal sender As Object, ByVal data As OnRegistrationEventArgs)
        Public Event OnScannerStatus(ByVal sender As Object, ByVal data As OnScannerStatusEventArgs)

        ' A new presentation is noticed by the scan file's write time; each one is used once.
        Private WithEvents tmrScan As New Timer With {.Interval = 250}
        Private blnIdentifying As Boolean
        Private dtConsumed As Date
        Private strFingerSelect As String

        ''' <summary>Device and mode the designer picks ("FP2" finger print, "FV1" finger vein).</summary>
        Public Property Result As String

        Private Shared Function Setting(ByVal strKey As String) As String
            ConfigurationManager.RefreshSection("appSettings")
            Return ConfigurationManager.AppSettings(strKey)
        End Function

        Private Shared Function ScanFile() As String
            Return Setting("BioScanFile")
        End Function

        Private Shared Function LastWrite() As Date
            Return File.GetLastWriteTimeUtc(ScanFile())
        End Function

        ''' <summary>The presented finger's id, "" for an empty scan.</summary>
        Private Shared Function ReadScan() As String
            If Not File.Exists(ScanFile()) Then Return ""
            Return File.ReadAllText(ScanFile()).Trim()
        End Function

        Public Sub SetDefaultFinger(ByVal intFirst As Integer, ByVal intSecond As Integer)
            strFingerSelect = intFirst & "," & intSecond
        End Sub

        Public Sub GetScannerStatus()
            Dim strStatus As String = "READY"
            If String.IsNullOrEmpty(ScanFile()) Then strStatus = "NO_SCANNER_FOUND"
            RaiseEvent OnScannerStatus(Me, New OnScannerStatusEventArgs(strStatus))
        End Sub

        ''' <summary>Only a finger presented after this call is identified.</summary>
        Public Sub StartActiveIdentification(ByVal strMode As String)
            If String.IsNullOrEmpty(ScanFile()) Then Exit Sub
            If Not blnIdentifying Then dtConsumed = LastWrite()
            blnIdentifying = True
            tmrScan.Enabled = True
        End Sub

        Public Sub StopActiveIdentification()
            blnIdentifying = False
            tmrScan.Enabled = False
        End Sub

        Private Sub tmrScan_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrScan.Tick
            If LastWrite() = dtConsumed Then Exit Sub
            dtConsumed = LastWrite()
            ' The timer rests while the program handles the result (it may show a modal dialog).
            tmrScan.Enabled = False
            RaiseEvent OnIdentification(Me, New OnIdentificationEventArgs(Identify(ReadScan())))
            If blnIdentifying Then tmrScan.Enabled = True
        End Sub

        ''' <summary>The registered person's id, "000000000" for an unknown finger.</summary>
        Private Function Identify(ByVal strFinger As String) As String
            If strFinger = "" Then Return "BADSCAN"
            Dim bytFinger() As Byte = System.Text.Encoding.UTF8.GetBytes(strFinger)
            Using conn As New SqlConnection(Setting("ConnectionString"))
                conn.Open()
                Using rdr As SqlDataReader = New SqlCommand("SELECT RESIDENTID, GUAR FROM TEMPLATES", conn).ExecuteReader()
                    While rdr.Read()
                        If Not rdr.IsDBNull(1) AndAlso CType(rdr(1), Byte()).SequenceEqual(bytFinger) Then
                            Return CLng(rdr(0)).ToString()
                        End If
                    End While
                End Using
            End Using
            Return "000000000"
        End Function

        ''' <summary>Stores the presented finger as the person's template.</summary>
        Public Sub RegisterPrint(ByVal id As Object)
            Dim strFinger As String = ReadScan()
            If strFinger = "" Then
                RaiseEvent OnRegistration(Me, New OnRegistrationEventArgs("BADSCAN"))
                Exit Sub
            End If
            DeleteRows(id)
            Execute("INSERT INTO PERSON (PERSONID, REGISTRATIONNO, LASTMODIFIEDDATE, STATUS) VALUES (@ID, @RegistrationNo, @Date, @Status)", id)
            Execute("INSERT INTO TEMPLATES (TEMPLATECODE, FINGERSELECT, GUAR, RESIDENTID) VALUES (@ID, @FingerSelect, @Guar, @RegistrationNo)", id, strFinger)
            RaiseEvent OnRegistration(Me, New OnRegistrationEventArgs("0"))
        End Sub

        Public Sub UpdatePrint(ByVal id As Object)
            RegisterPrint(id)
        End Sub

        Public Sub DeletePrint(ByVal id As Object)
            DeleteRows(id)
        End Sub

        Private Sub DeleteRows(ByVal id As Object)
            Execute("DELETE FROM TEMPLATES WHERE TEMPLATECODE = @ID", id)
            Execute("DELETE FROM PERSON WHERE PERSONID = @ID", id)
        End Sub

        Private Sub Execute(ByVal strSQL As String, ByVal id As Object, Optional ByVal strFinger As String = "")
            Using conn As New SqlConnection(Setting("ConnectionString"))
                conn.Open()
                Dim cmd As New SqlCommand(strSQL, conn)
                cmd.Parameters.AddWithValue("@ID", CStr(id))
                cmd.Parameters.AddWithValue("@RegistrationNo", CLng(id))
                cmd.Parameters.AddWithValue("@Date", Now)
                cmd.Parameters.AddWithValue("@Status", "Registered")
                cmd.Parameters.AddWithValue("@FingerSelect", If(strFingerSelect, CObj(DBNull.Value)))
                cmd.Parameters.AddWithValue("@Guar", System.Text.Encoding.UTF8.GetBytes(strFinger))
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then tmrScan.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    Public Class OnIdentificationEventArgs
        Inherits EventArgs
        Public ReadOnly Property Result As String
        Public Sub New(ByVal strResult As String)
            Result = strResult
        End Sub
    End Class

    ''' <summary>ToString gives the result ("0" when stored), as the program reads it.</summary>
    Public Class OnRegistrationEventArgs
        Inherits EventArgs
        Public ReadOnly Property Result As String
        Public Sub New(ByVal strResult As String)
            Result = strResult
        End Sub
        Public Overrides Function ToString() As String
            Return Result
        End Function
    End Class

    Public Class OnScannerStatusEventArgs
        Inherits EventArgs
        Public ReadOnly Property Result As String
        Public Sub New(ByVal strResult As String)
            Result = strResult
        End Sub
    End Class

End Namespace
