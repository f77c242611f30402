Imports System.IO
Imports System
Imports System.Management

''' <summary>
''' Builds a 40-hex-digit machine ID from the first fixed disk's serial number, today's date and a
''' two-letter product code, and checks a 24-hex-digit activation key against it. getID feeds
''' decodeID, which recovers the serial, date and product. buildACK uses that serial as the XOR pad
''' for a product code, a count and a date, then appends a CRC16; verifyKey reverses this for the
''' current machine's ID. keyValidUntil turns the recovered date into a Date, and checkKey compares
''' it with now, using a key that loadKey reads from license.key beside the application.
''' </summary>
Module KeyMan
    ''' <summary>
    ''' Holds the fields recovered from an ID or key; decodeID sets all three to "Unknown" before
    ''' parsing.
    ''' </summary>
    Public Structure infoID
        Dim serial As String
        Dim dat As String
        Dim product As String
    End Structure
    ''' <summary>
    ''' Reads line as pairs of hex digits, XORs each byte into a 16-bit register that starts at
    ''' FFFF, then shifts right eight times, XORing A001 hex whenever the bit shifted out was 1.
    ''' </summary>
    Private Function CRC16(ByVal line As String) As String
        Dim mask As Integer
        Dim wert As Integer
        Dim result As Integer
        Dim index As Integer
        result = 65535
        index = 1
        While (index <= Len(line))
            wert = Val("&H" & Mid(line, index, 2))
            result = result Xor wert
            For n = 1 To 8
                mask = 0
                ' An odd register, found by comparing the halved value with its integer part,
                ' means the bit about to be shifted out is 1.
                If ((result / 2) <> Int(result / 2)) Then
                    mask = 40961
                End If
                ' Masking with 32767 clears the top bit, so the shift stays logical.
                result = Int(result / 2) And 32767
                result = result Xor mask
            Next n

            index += 2
        End While
        ' Hex gives uppercase digits without leading zeros, so a short CRC must be padded by the
        ' caller.
        CRC16 = Hex(result)
    End Function
    Function getHDDSerial() As String
        ' The pattern '%%' matches every model, so all disk drives are returned.
        Dim searchQuery As String = "SELECT * FROM Win32_DiskDrive WHERE Model LIKE '%" & "" & "%'"
        Dim returnValue As String = "UNKNOWN"
        Dim newID As ManagementObject
        Dim newSearcher As ManagementObjectSearcher
        Dim res As String = ""
        Dim tmp As String = ""

        Try
            '' We will only take the first serial number returned by the search
            ''  and exit
            newSearcher = New ManagementObjectSearcher("root\CIMV2", searchQuery)
            For Each newID In newSearcher.Get
                returnValue = newID("SerialNumber")
                If returnValue = "" Then returnValue = "UNKNOWN"
                ' Only a drive whose MediaType contains FIXED is used, and the first such drive
                ' ends the search.
                If InStr(CStr(newID("MediaType")).ToUpper, "FIXED") > 0 Then
                    ' A serial starting with "20" is read as hex-encoded ASCII with spaces (code
                    ' 32) dropped, e.g. "2041" gives "A".
                    If returnValue.Substring(0, 2) = "20" Then
                        Dim i As Integer
                        Dim line As Integer
                        i = 0
                        line = 0
                        While i < returnValue.Length
                            line = Convert.ToInt32(returnValue.Substring(i, 2), 16)
                            If line <> 32 Then
                                tmp = tmp & ChrW(line)
                            End If
                            i += 2
                        End While
                    Else
                        tmp = returnValue
                    End If
                    Return tmp
                End If
            Next
        Catch e As ManagementException
        Catch e As NotImplementedException
        End Try
        ' Without a fixed drive, or after a caught WMI exception, tmp is still empty.
        Return tmp
    End Function
    Function getID(Optional ByVal product As String = "AG") As String
        Dim ID As String = ""
        Dim datum As String = ""
        Dim ID40 As String = ""
        Dim xor1 As String = "ANDNOTHINGELSEMATTERS"
        Dim result As String = ""

        ID = getHDDSerial()
        ID = ID.Trim
        ' Keeps the last ten characters; padding then fills a shorter serial on the left with X,
        ' so an empty serial becomes ten X characters.
        If ID.Length >= 10 Then
            ID = ID.Substring(ID.Length - 10, 10)
        Else
            ID = ID.Substring(0, ID.Length)
        End If

        ID = ID.PadLeft(10, "X")
        datum = Date.Now.ToString("yyyyMMdd")
        ID40 = ID & datum & product

        ' Replaces the value above with 20 characters: first product letter, then the yyyyMMdd
        ' pairs alternating with serial chunks of 3, 3, 3 and 1, then the second product letter;
        ' product needs at least two characters.
        ID40 = product.Substring(0, 1) & datum.Substring(0, 2) & ID.Substring(0, 3) & datum.Substring(2, 2) & ID.Substring(3, 3) & datum.Substring(4, 2) & ID.Substring(6, 3) & datum.Substring(6, 2) & ID.Substring(9, 1) & product.Substring(1, 1)

        Dim i As Integer
        Dim [char], binData As Byte

        ' Each character is XORed with the pad character at the same index (the pad has 21
        ' characters) and written as two hex digits, giving 40 digits.
        For i = 0 To ID40.Length - 1
            [char] = Asc(ID40(i))
            binData = Asc(xor1(i))
            [char] = [char] Xor binData
            result = result & Hex([char]).PadLeft(2, "0")
        Next
        Return result
    End Function
    ''' <summary>
    ''' Splits a 40-digit ID into ten dash-separated groups of four; shorter input throws.
    ''' </summary>
    Function getReadableID(ByVal ID As String) As String
        getReadableID = ID.Substring(0, 4) & "-" + ID.Substring(4, 4) & "-" & ID.Substring(8, 4) & "-" + ID.Substring(12, 4) & "-" & ID.Substring(16, 4) & "-" + ID.Substring(20, 4) & "-" & ID.Substring(24, 4) & "-" + ID.Substring(28, 4) & "-" & ID.Substring(32, 4) & "-" + ID.Substring(36, 4)
    End Function
    Function decodeID(ByVal ID As String) As infoID
        Dim result As infoID
        ID = ID.Trim
        ' Removing dashes lets both readable and raw IDs be decoded.
        ID = ID.Replace("-", "")
        result.dat = "Unknown"
        result.product = "Unknown"
        result.serial = "Unknown"

        ' Input of any other length shows a message box and returns the Unknown fields.
        If ID.Length <> 40 Then
            MsgBox("Invalid ID !")
            Return result
        End If

        Dim i As Integer
        Dim [char], binData As Byte
        Dim xor1 As String = "ANDNOTHINGELSEMATTERS"
        Dim tmp As String = ""
        i = 0
        While i < ID.Length
            [char] = Convert.ToInt32(ID.Substring(i, 2), 16)
            ' i \ 2 maps each hex pair to the pad index getID used for that character, so the XOR
            ' cancels out.
            binData = Asc(xor1(i \ 2))
            [char] = [char] Xor binData
            tmp = tmp & ChrW([char])
            i += 2
        End While
        ' The positions undo getID's interleaving: product at 0 and 19, date at 1-2, 6-7, 11-12
        ' and 16-17, serial at 3-5, 8-10, 13-15 and 18.
        result.product = tmp.Substring(0, 1) + tmp.Substring(19, 1)
        result.dat = tmp.Substring(1, 2) & tmp.Substring(6, 2) & tmp.Substring(11, 2) & tmp.Substring(16, 2)
        result.serial = tmp.Substring(3, 3) & tmp.Substring(8, 3) & tmp.Substring(13, 3) + tmp.Substring(18, 1)

        Return result
    End Function

    ''' <summary>
    ''' Produces 20 hex digits of XORed payload plus a four-digit CRC, 24 characters in all.
    ''' </summary>
    Function buildACK(ByVal data As infoID, ByVal dat As String, Optional ByVal uCount As Byte = 0) As String
        Dim uc As String
        If (uCount = 0) Then
            ' A zero count is written as "20" rather than "00".
            uc = "20"
        Else
            uc = Hex(uCount).PadLeft(2, "0")
        End If

        Dim res As String
        ' Ten plain characters: second product letter, two count characters, the six digits of dat
        ' after its first two, and first product letter.
        res = data.product.Substring(1, 1) + uc + dat.Substring(2, 6) + data.product.Substring(0, 1)
        ' Insert the type as well
        Dim i As Integer
        Dim [char], binData As Byte
        ' The serial decoded from the machine ID is the pad, so the key decodes correctly only
        ' against that ID.
        Dim xor1 As String = data.serial
        Dim tmp As String = ""
        For i = 0 To res.Length - 1
            [char] = Asc(res(i))
            binData = Asc(xor1(i))
            [char] = [char] Xor binData
            tmp = tmp & Hex([char]).PadLeft(2, "0")
        Next

        Dim crc As String
        crc = CRC16(tmp)
        crc = crc.PadLeft(4, "0")
        buildACK = tmp + crc
    End Function

    Function getReadableACK(ByVal ack As String)
        getReadableACK = ack.Substring(0, 4) + "-" & ack.Substring(4, 4) & "-" + ack.Substring(8, 4) & "-" & ack.Substring(12, 4) & "-" + ack.Substring(16, 4) & "-" & ack.Substring(20, 4)
    End Function
    ''' <summary>
    ''' Decodes the current machine's ID with the default product and returns its serial, with
    ''' product and dat taken from the key.
    ''' </summary>
    Function verifyKey(ByVal ACK As String) As infoID
        Dim ID As String = getID()

        ' First remove the "-"
        ACK = ACK.Replace("-", "")
        ' Padding short input with * keeps the fixed substrings below in range.
        ACK = ACK.PadLeft(24, "*")

        Dim info As infoID

        info = decodeID(ID)

        Dim i As Integer
        Dim type As String = ""
        Dim tmp As String = ""
        Dim binData, [char] As Byte
        Dim ldat As String = ""

        Dim crc As String = ACK.Substring(20, 4)
        ACK = ACK.Substring(0, 20)

        ' On a CRC mismatch the date becomes yesterday, so keyValidUntil reports the key as
        ' expired.
        If CRC16(ACK) <> crc Then
            info.serial = "crc error"
            type = "XX"
            Dim t = Date.Now
            t = t.AddDays(-1)
            ldat = t.ToString("yyyyMMdd")
        Else

            i = 0
            While (i < ACK.Length)
                [char] = Convert.ToInt32(ACK.Substring(i, 2), 16)
                binData = Asc(info.serial(i \ 2))
                [char] = [char] Xor binData
                tmp = tmp & ChrW([char])
                i += 2
            End While

            ' exclude typ
            type = tmp.Substring(9, 1) + tmp.Substring(0, 1)
            ' Positions 1-8 are the count characters plus six date digits; with count 0 the "20"
            ' in front of yyMMdd rebuilds a full yyyyMMdd date.
            ldat = tmp.Substring(1, 8)
        End If

        info.product = type
        info.dat = ldat
        verifyKey = info
    End Function
    ''' <summary>
    ''' Returns the first non-empty line, trimmed, or an empty string when the file is missing or
    ''' every line is empty.
    ''' </summary>
    Function loadKey(Optional ByVal fileName As String = "") As String
        Dim key As String = ""
        Dim i As Integer

        If fileName = "" Then
            fileName = My.Application.Info.DirectoryPath + "\license.key"
        End If
        If My.Computer.FileSystem.FileExists(fileName) Then
            Dim txt() As String
            txt = System.IO.File.ReadAllLines(fileName)
            ' Find first line which is not empty or the end of the file
            i = 0
            While i < txt.Length AndAlso txt(i) = ""
                i += 1
            End While
            If i < txt.Length Then
                key = txt(i)
            End If

        End If
        Return key.Trim
    End Function
    Sub saveKey(ByVal key As String, Optional ByVal fileName As String = "")
        If fileName = "" Then
            fileName = My.Application.Info.DirectoryPath + "\license.key"
        End If
        ' Overwrites any existing file.
        System.IO.File.WriteAllText(fileName, key)
    End Sub

    ''' <summary>
    ''' Falls back to yesterday when the decoded date is not eight characters or is not a valid
    ''' date.
    ''' </summary>
    Function keyValidUntil(ByVal ID As String, ByVal ack As String) As Date
        Dim info As infoID
        info = KeyMan.decodeID(ID)
        info = KeyMan.verifyKey(ack)
        Dim valid As Date = Date.Now.AddDays(-1)

        If info.dat.Length <> 8 Then Return valid
        Dim y As String, m As String, d As String
        y = info.dat.Substring(0, 4)
        m = info.dat.Substring(4, 2)
        d = info.dat.Substring(6, 2)
        Try
            ' The string parts are converted to integers implicitly; a non-numeric or out-of-range
            ' part throws and leaves yesterday.
            valid = New Date(y, m, d)
        Catch ex As Exception

            Return valid
        End Try
        Return valid
    End Function
    ''' <summary>
    ''' A missing or empty key fails the CRC and yields yesterday, so the result is False.
    ''' </summary>
    Function checkKey(Optional ByVal fileName As String = "") As Boolean
        Dim ID As String = KeyMan.getID()
        Dim info As infoID
        ' First initialise info
        info = KeyMan.decodeID(ID)

        Dim ack As String = KeyMan.loadKey(fileName)

        If KeyMan.keyValidUntil(ID, ack) > Date.Now Then
            Return True
        End If
        Return False

    End Function

End Module
