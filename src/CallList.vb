' Reads a text file of phone records, works out where the phone number sits in each record, and
' then does one of two things: it splits the numbers into per-area-code files in a DNC folder
' beside the executable, or it checks a call list against those files and writes the matching and
' non-matching lines to two outputs. DetermineFormat must run first, because it sets the layout
' fields (type, delimiter, qualifier, column or fixed positions) that every later read depends on,
' and it calls Import unless told to skip. CreatePhoneArray is the shared reader. It keeps a
' stream and reader open in fields between calls, so Import, Contains and Scrub pull the file in
' sorted batches until a batch returns one record or fewer. Scrub builds one CallList per matching
' area-code file, so the same class serves both the list being scrubbed and each DNC file it is
' compared against. Progress goes out through ReportStatus, and results through
' DetermineFormatComplete and ScrubComplete.
Imports System.IO

Public Class CallList
    ''' <summary>
    ''' Raised from two places: the timer while Import runs, which passes stream position and file
    ''' length, and Scrub, which passes the position within the current batch and intLength.
    ''' </summary>
    Public Event ReportStatus(ByVal sender As Object, ByVal e As StatusEventArgs)
    ''' <summary>
    ''' Raised once, at the end of a Scrub that does not throw, with the running totals of clean and
    ''' DNC lines.
    ''' </summary>
    Public Event ScrubComplete(ByVal sender As Object, ByVal e As ScrubEventArgs)
    ''' <summary>
    ''' Raised by DetermineFormat unless DoNotImport is set. The first argument is True on the
    ''' normal path and False when the path or selection is rejected or an exception is caught.
    ''' </summary>
    Public Event DetermineFormatComplete(ByVal sender As Object, ByVal e As DNCEventArgs)

    ''' <summary>
    ''' Created with a 333 ms interval and left disabled until Import enables it.
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread because no SynchronizingObject is
    ''' set, so ReportStatus handlers reached through it run off the caller's thread.
    ''' </summary>
    Friend WithEvents tmrProgress As System.Timers.Timer

    ''' <summary>
    ''' Upper bound for every batch array. An array declared with this bound has indices 0 through
    ''' 204800, and CreatePhoneArray reads while its counter is at most the requested length, so one
    ''' batch holds up to 204801 records.
    ''' </summary>
    Private Const PhoneNumberCache As Integer = 204800

    Private strFilePath As String
    ''' <summary>
    ''' Holds "Delimited", "Fixed" or an empty string. The two CreatePhoneArray overloads read
    ''' nothing when it is empty.
    ''' </summary>
    Private strType As String
    Private strDelimiter As String
    Private strQualifier As String
    ''' <summary>
    ''' Zero-based field index, equal to the number of unqualified delimiters that come before the
    ''' phone number on the sample line.
    ''' </summary>
    Private intColumnNumber As Integer
    Private intPositionStart As Integer
    Private intPositionEnd As Integer
    ''' <summary>
    ''' Record count that DetermineFormat leaves behind. Scrub also passes it as the total in its
    ''' progress events.
    ''' </summary>
    Private intLength As Integer
    Private intStatus As Integer
    Private boolHasHeader As Boolean
    Private strHeader As String
    ''' <summary>
    ''' Counts lines seen by the unregistered output path across all batches. It is never reset, so
    ''' it caps that path's output for the lifetime of the object.
    ''' </summary>
    Private intExported As Integer
    ''' <summary>
    ''' Reader pair used by the numbers-only CreatePhoneArray overload. It stays open between calls
    ''' so each call continues where the previous one stopped.
    ''' </summary>
    Private dncFileStream As FileStream
    Private dncTextReader As TextReader
    ''' <summary>
    ''' Reader pair used by the overload that also returns line text. It is kept apart from the
    ''' other pair so the two overloads never move each other's position.
    ''' </summary>
    Private lstFileStream As FileStream
    Private lstTextReader As TextReader
    ''' <summary>
    ''' Character offsets of the selected number within the whole file, with each line break counted
    ''' as one character. DetermineFormat rewrites both in place as offsets within the sample line.
    ''' </summary>
    Private intPhoneNumberStart As Integer
    Private intPhoneNumberEnd As Integer
    Private intTotalLength As Integer
    Private intIndex As Integer
    Private intSettingsIndex As Integer
    ''' <summary>
    ''' When True, DetermineFormat stores -1 in intLength instead of calling Import. Scrub uses this
    ''' for the DNC files it loads.
    ''' </summary>
    Private blnSkipImport As Boolean
    ''' <summary>
    ''' Set once the user answers Yes to a line warning. From then on, bad lines in any later batch
    ''' on this object are stored without a prompt.
    ''' </summary>
    Private blnSuppressMessages As Boolean = False
    ''' <summary>
    ''' Licensing object set up in the constructor. Scrub reads its RegisteredUser flag to choose
    ''' the output path.
    ''' </summary>
    Friend WithEvents ActiveLock1 As ActiveLock.NET.ActiveLockNET
    ''' <summary>
    ''' Stream position and length of the numbers-only reader, which the timer reports while Import
    ''' runs.
    ''' </summary>
    Private _position As Long
    Private _length As Long
    ''' <summary>
    ''' Position and length of the line reader, recorded each time the first CreatePhoneArray
    ''' overload runs.
    ''' </summary>
    Private _lstposition As Long
    Private _lstlength As Long
    ''' <summary>
    ''' When True, DetermineFormat only counts non-empty lines and raises no DetermineFormatComplete
    ''' event.
    ''' </summary>
    Private DontImport As Boolean = False
    ''' <summary>
    ''' Start time passed with every progress report. Import and Scrub reset it when they begin.
    ''' </summary>
    Private timeStart As Date = Now

    ''' <summary>
    ''' Stores the selection and file settings without reading the file. Nothing is parsed until
    ''' DetermineFormat runs.
    ''' </summary>
    Public Sub New(ByVal FilePath As String, ByVal PhoneNumberStart As Integer, ByVal PhoneNumberEnd As Integer, ByVal TotalLength As Integer, Optional ByVal SkipImport As Boolean = False)
        strFilePath = FilePath
        intPhoneNumberStart = PhoneNumberStart
        intPhoneNumberEnd = PhoneNumberEnd
        intTotalLength = TotalLength
        blnSkipImport = SkipImport

        ' A timer created with an interval starts disabled, so no progress is reported until
        ' Import enables it.
        tmrProgress = New System.Timers.Timer(333)
        ActiveLock1 = New ActiveLock.NET.ActiveLockNET
        ActiveLock1.HashAlgorithm = ActiveLock.NET.ActiveLockNET.THastType.SHA1
        ActiveLock1.LiberationKeyLength = 16
        ActiveLock1.LockToComputerName = False
        ActiveLock1.LockToHardDrive = False
        ActiveLock1.LockToRandomNumber = True
        ActiveLock1.LockToWindowsSerial = True
        ActiveLock1.RegistryPath = "ActiveLock\"
        ActiveLock1.Salt = ""
        ActiveLock1.SoftwareCodeLength = 6
        ActiveLock1.SoftwareName = "ScrubDNCPro"
    End Sub

    Public Property FilePath() As String
        Get
            Return strFilePath
        End Get
        Set(ByVal Value As String)
            ' Values of one character or less are ignored, which keeps DetermineFormat's length
            ' test meaningful. A Nothing value throws here.
            If Value.Length > 1 Then
                strFilePath = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' After DetermineFormat this returns an offset within the sample line, not within the whole
    ''' file.
    ''' </summary>
    Public Property PhoneNumberStart() As Integer
        Get
            Return intPhoneNumberStart
        End Get
        Set(ByVal Value As Integer)
            intPhoneNumberStart = Value
        End Set
    End Property

    Public Property PhoneNumberEnd() As Integer
        Get
            Return intPhoneNumberEnd
        End Get
        Set(ByVal Value As Integer)
            intPhoneNumberEnd = Value
        End Set
    End Property

    Public Property TotalLength() As Integer
        Get
            Return intTotalLength
        End Get
        Set(ByVal Value As Integer)
            intTotalLength = Value
        End Set
    End Property

    ''' <summary>
    ''' Index and SettingsIndex are never read by this class. They are passed unchanged into every
    ''' DNCEventArgs so the receiver can tell which list and settings the event belongs to.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Return intIndex
        End Get
        Set(ByVal Value As Integer)
            intIndex = Value
        End Set
    End Property
    Public Property SettingsIndex() As Integer
        Get
            Return intSettingsIndex
        End Get
        Set(ByVal Value As Integer)
            intSettingsIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Lets a caller get only a record count from DetermineFormat, with no import and no completion
    ''' event.
    ''' </summary>
    Public Property DoNotImport() As Boolean
        Get
            Return DontImport
        End Get
        Set(ByVal Value As Boolean)
            DontImport = Value
        End Set
    End Property

    ''' <summary>
    ''' Set only by DetermineFormat. It stays empty after a rejected selection or a caught
    ''' exception.
    ''' </summary>
    Public ReadOnly Property [Type]() As String
        Get
            Return strType
        End Get
    End Property

    Public ReadOnly Property Delimiter() As String
        Get
            Return strDelimiter
        End Get
    End Property

    Public ReadOnly Property Qualifier() As String
        Get
            Return strQualifier
        End Get
    End Property

    ''' <summary>
    ''' Used only when Type is "Delimited". CreatePhoneArray collects the characters of this field.
    ''' </summary>
    Public ReadOnly Property ColumnNumber() As Integer
        Get
            Return intColumnNumber
        End Get
    End Property

    ''' <summary>
    ''' Used only when Type is "Fixed". CreatePhoneArray takes PositionEnd - PositionStart
    ''' characters starting at PositionStart from each line.
    ''' </summary>
    Public ReadOnly Property PositionStart() As Integer
        Get
            Return intPositionStart
        End Get
    End Property

    Public ReadOnly Property PositionEnd() As Integer
        Get
            Return intPositionEnd
        End Get
    End Property

    ''' <summary>
    ''' Opens the file on every read and looks only at its first four bytes. It returns Nothing when
    ''' the path is one character or shorter, or when opening or reading throws, for example on a
    ''' missing file.
    ''' </summary>
    Public ReadOnly Property Encoding() As System.Text.Encoding
        Get
            Dim header(3) As Byte
            Try
                If strFilePath.Length > 1 Then
                    Dim objEncoding As Text.Encoding = Nothing
                    Dim fs As New FileStream(strFilePath, FileMode.Open, FileAccess.Read, FileShare.Read)

                    If fs.CanSeek Then
                        ' A file shorter than four bytes leaves the remaining bytes at zero, so it
                        ' can only match a mark that fits in the bytes actually read.
                        fs.Read(header, 0, 4)

                        ' EF BB BF is the UTF-8 mark, FF FE and FE FF are the UTF-16 marks, and 00
                        ' 00 FE FF is the big-endian UTF-32 mark. Each yields its own encoding;
                        ' files with no mark yield ASCII.
                        If (header(0) = &HEF And header(1) = &HBB And header(2) = &HBF) Then
                            objEncoding = Text.Encoding.UTF8
                        ElseIf (header(0) = &HFF And header(1) = &HFE) Then
                            objEncoding = Text.Encoding.Unicode
                        ElseIf (header(0) = &HFE And header(1) = &HFF) Then
                            objEncoding = Text.Encoding.BigEndianUnicode
                        ElseIf (header(0) = &H0 And header(1) = &H0 And header(2) = &HFE And header(3) = &HFF) Then
                            objEncoding = New Text.UTF32Encoding(True, True)
                        Else
                            objEncoding = Text.Encoding.ASCII

                        End If

                        fs.Seek(0, SeekOrigin.Begin)
                    Else
                        objEncoding = Text.Encoding.ASCII

                    End If
                    fs.Close()

                    Return objEncoding

                Else
                    Return Nothing

                End If

            Catch
                Return Nothing

            End Try
        End Get
    End Property
    ''' <summary>
    ''' After DetermineFormat this is the Import total, the non-empty line count when DoNotImport is
    ''' set, -1 when import was skipped, or 0 after a failure.
    ''' </summary>
    Public ReadOnly Property Length() As Integer
        Get
            Return intLength
        End Get
    End Property

    Public ReadOnly Property Status() As Integer
        Get
            Return intStatus
        End Get
    End Property

    Public ReadOnly Property HasHeader() As Boolean
        Get
            Return boolHasHeader
        End Get
    End Property

    Public ReadOnly Property Header() As String
        Get
            Return strHeader
        End Get
    End Property

    ''' <summary>
    ''' Derives the layout from a single sample line. It finds the line that holds the selection,
    ''' turns the selection into offsets within that line, and looks at the character just before
    ''' the number. A recognised delimiter makes the file Delimited with a column number; anything
    ''' else makes it Fixed with character positions. It then sets intLength by counting lines,
    ''' importing, or marking the import as skipped. Every path that fails resets the layout fields
    ''' so that CreatePhoneArray reads nothing.
    ''' </summary>
    Public Sub DetermineFormat()
        Dim objTextReader As TextReader
        Try
            strType = ""
            strDelimiter = ""
            strQualifier = ""
            ' Nothing assigned to an Integer stores 0.
            intColumnNumber = Nothing
            intPositionStart = Nothing
            intPositionEnd = Nothing
            intLength = Nothing
            boolHasHeader = False

            '-------------------------------------------------------------------------------------
            'Verify that the FilePath property is set - if not, return without processing

            If strFilePath.Length > 1 And intPhoneNumberEnd > intPhoneNumberStart Then

                ' The offset arithmetic below counts every line break as exactly one character.
                Dim intCarriageReturn As Integer = 1

                '-------------------------------------------------------------------------------------------
                'If the last selected character is the last character in the data, then strip one character
                'to eliminate the \r or \n character that it is counting.

                If intPhoneNumberEnd = intTotalLength Then
                    intPhoneNumberEnd -= intCarriageReturn
                End If

                '**********************************************************************************************
                'A simple string matching routine is used to determine the file format.
                '**********************************************************************************************

                'Open the list file, read the header line and the first non-header line

                objTextReader = New StreamReader(strFilePath)
                objTextReader = TextReader.Synchronized(objTextReader)

                Dim strHeaderLine As String = objTextReader.ReadLine
                Dim intTestLength As Integer = strHeaderLine.Length + intCarriageReturn
                Dim strNonHeaderLine As String
                Dim intI, intJ As Integer
                Dim intColumnCount, intCharPosition, intStartPosition As Integer
                Dim blnStartQuoteSet As Boolean

                ' The first line is treated as a header unless the scan below finds a phone number
                ' in it.
                boolHasHeader = True
                strHeader = strHeaderLine

                '-------------------------------------------------------------------------------
                'If the first 10 characters of the header line are a valid phone number,
                'then the first record isn't a header after all

                For intI = 0 To strHeaderLine.Length - 10
                    For intJ = 10 To 14
                        If (intI + intJ) <= strHeaderLine.Length Then
                            If IsPhoneNumber(strHeaderLine.Substring(intI, intJ)) = True Then
                                intLength = 1
                                boolHasHeader = False
                                strHeader = ""
                            End If
                        End If
                    Next intJ
                Next intI

                '-------------------------------------------------------------------------------
                'Read forward to the line holding the selected phone number, counting
                'each carriage return along the way.

                Do While Not strHeaderLine Is Nothing
                    ' Worked example with header "Name,Phone" and selection 15..25 on
                    ' "Bob,5551234567": the running total starts at 11 and is below 26, so the
                    ' next line is read and the total becomes 26. On the next pass 26 >= 26, so
                    ' the total is reduced by 15 back to 11, the offset where the line starts. If
                    ' the file ends first, Length on Nothing throws and the outer Catch resets the
                    ' layout.
                    If intTestLength >= (intPhoneNumberEnd + intCarriageReturn) Then
                        intTestLength -= (strHeaderLine.Length + intCarriageReturn)
                        Exit Do
                    End If
                    strHeaderLine = objTextReader.ReadLine
                    intTestLength += (strHeaderLine.Length + intCarriageReturn)
                    intLength += 1
                Loop

                strNonHeaderLine = strHeaderLine
                ' Turns whole-file offsets into offsets within the line. In the example, 15..25
                ' becomes 4..14.
                intPhoneNumberStart -= intTestLength
                intPhoneNumberEnd -= intTestLength

                ' Requires at least one character before the number and an end inside the line;
                ' otherwise the layout is Fixed at the computed positions.
                If intPhoneNumberStart >= intCarriageReturn And intPhoneNumberEnd <= strNonHeaderLine.Length Then
                    ' The number must either run to the end of the line or be surrounded by the
                    ' same character on both sides, such as ",...," or quotes.
                    If intPhoneNumberEnd = strNonHeaderLine.Length OrElse strNonHeaderLine.Substring(intPhoneNumberStart - 1, 1) = strNonHeaderLine.Substring(intPhoneNumberEnd, 1) Then
                        ' Only comma, pipe, semicolon, tab, single quote and double quote count as
                        ' separators. Any other preceding character makes the layout Fixed.
                        If strNonHeaderLine.Substring(intPhoneNumberStart - 1, 1) = "," OrElse _
                            strNonHeaderLine.Substring(intPhoneNumberStart - 1, 1) = "|" OrElse _
                            strNonHeaderLine.Substring(intPhoneNumberStart - 1, 1) = ";" OrElse _
                            strNonHeaderLine.Substring(intPhoneNumberStart - 1, 1) = vbTab OrElse _
                            strNonHeaderLine.Substring(intPhoneNumberStart - 1, 1) = "'" OrElse _
                            strNonHeaderLine.Substring(intPhoneNumberStart - 1, 1) = """" Then

                            strType = "Delimited"
                            strDelimiter = strNonHeaderLine.Substring(intPhoneNumberStart - 1, 1)

                            ' A quote before the number is treated as a qualifier. The selection
                            ' is widened to include both quotes, and the real delimiter is taken
                            ' from the character before the opening quote. For "5551234567","Bob"
                            ' that index is -1, so Substring throws and the comma after the
                            ' closing quote is used instead. If both lookups throw, the layout is
                            ' Fixed at the original digit positions.
                            If strDelimiter = """" OrElse strDelimiter = "'" Then
                                intPhoneNumberStart -= 1
                                intPhoneNumberEnd += 1
                                strQualifier = strDelimiter

                                Try
                                    strDelimiter = strNonHeaderLine.Substring(intPhoneNumberStart - 1, 1)
                                Catch ex As Exception
                                    Try
                                        strDelimiter = strNonHeaderLine.Substring(intPhoneNumberEnd, 1)
                                    Catch
                                        strType = "Fixed"
                                        intPositionStart = intPhoneNumberStart + 1
                                        intPositionEnd = intPhoneNumberEnd - 1
                                    End Try
                                End Try
                            End If

                            '----------------------------------------------------------------------------------------
                            'Well....first off, I need to determine what the column number is!
                            Dim c As Char = CType(strDelimiter, Char)
                            ' An empty qualifier converts to the null character, which equals
                            ' Nothing, so quoting falls back to double quotes for the column
                            ' count.
                            Dim q As Char = CType(strQualifier, Char)
                            If q = Nothing Then q = """"c
                            intColumnCount = 0
                            blnStartQuoteSet = False
                            intStartPosition = 0

                            ' Counts unqualified delimiters from index 0 through
                            ' intPhoneNumberStart of strHeaderLine, which by now holds the sample
                            ' line. For "Bob,5551234567" with start 4, characters 0..4 contain one
                            ' comma, so the column is 1.
                            Do
                                For intCharPosition = intStartPosition To intPhoneNumberStart
                                    If strHeaderLine.Chars(intCharPosition) = c AndAlso blnStartQuoteSet = False Then
                                        intColumnCount += 1
                                    ElseIf strHeaderLine.Chars(intCharPosition) = q Then
                                        If blnStartQuoteSet Then
                                            ' A doubled qualifier inside a qualified field is an
                                            ' escaped quote. The loop skips its second half and
                                            ' stays inside the field.
                                            If (intCharPosition + 1) < strHeaderLine.Length AndAlso strHeaderLine.Chars(intCharPosition + 1) = q Then
                                                intCharPosition += 1
                                            Else
                                                blnStartQuoteSet = False
                                            End If
                                        Else
                                            blnStartQuoteSet = True
                                        End If
                                    End If
                                Next

                                ' A field still open at the scan limit causes the next line to be
                                ' appended. Once the For loop has finished, intCharPosition is
                                ' past intPhoneNumberStart, so this branch appends one line and
                                ' leaves the loop.
                                If blnStartQuoteSet Then
                                    strHeaderLine &= vbCrLf & objTextReader.ReadLine

                                    If intCharPosition > intPhoneNumberStart Then
                                        Exit Do
                                    Else
                                        intStartPosition = intCharPosition
                                    End If
                                End If
                            Loop While blnStartQuoteSet

                            intColumnNumber = intColumnCount

                            ' No delimiter before the number means it is in the first field, so
                            ' Fixed positions are used instead. In the quoted example above, the
                            ' opening quote at index 0 leaves the count at 0, and the Fixed width
                            ' then includes both quotes; NumericPart removes them later.
                            If intColumnCount = 0 Then
                                strType = "Fixed"
                                intPositionStart = intPhoneNumberStart
                                intPositionEnd = intPhoneNumberEnd
                            End If

                        Else
                            ' The characters on both sides of the number match, but they are not a
                            ' recognised separator.
                            strType = "Fixed"
                            intPositionStart = intPhoneNumberStart
                            intPositionEnd = intPhoneNumberEnd
                        End If

                    Else
                        ' The number neither ends the line nor sits between matching characters.
                        strType = "Fixed"
                        intPositionStart = intPhoneNumberStart
                        intPositionEnd = intPhoneNumberEnd
                    End If
                Else
                    ' The selection starts at column 0 or runs past the end of the line. DNC files
                    ' opened by Scrub reach this branch with 0..10.
                    strType = "Fixed"
                    intPositionStart = intPhoneNumberStart
                    intPositionEnd = intPhoneNumberEnd
                End If

                objTextReader.Close()

                ' Counts only non-empty lines, then removes one for the header, so the result
                ' matches the records CreatePhoneArray will return.
                If DontImport Then
                    Dim objTextReader2 As StreamReader
                    objTextReader2 = New StreamReader(strFilePath)

                    intLength = 0
                    strHeaderLine = objTextReader2.ReadLine
                    Do While Not strHeaderLine Is Nothing
                        If Len(strHeaderLine) > 0 Then
                            intLength += 1
                        End If
                        strHeaderLine = objTextReader2.ReadLine
                    Loop
                    If boolHasHeader Then intLength -= 1
                    objTextReader2.Close()

                ElseIf blnSkipImport <> True Then
                    ' Import reuses the layout fields set above, so it has to run after them.
                    intLength = Import()
                Else
                    ' -1 marks a file whose numbers were not imported. Scrub's DNC lists always
                    ' take this path.
                    intLength = -1
                End If

                ' Not raised for DoNotImport callers, which only need the count left in intLength.
                If Not DontImport Then RaiseEvent DetermineFormatComplete(Me, New DNCEventArgs(True, intIndex, intLength, intSettingsIndex))

            Else
                ' A rejected path or selection leaves an empty Type, so any later CreatePhoneArray
                ' call reads no records.
                strType = ""
                strDelimiter = ""
                strQualifier = ""
                intColumnNumber = Nothing
                intPositionStart = Nothing
                intPositionEnd = Nothing
                intLength = Nothing
                boolHasHeader = False

                If DontImport Then
                    'just skip it
                Else : RaiseEvent DetermineFormatComplete(Me, New DNCEventArgs(False, intIndex, intLength, intSettingsIndex))
                End If
            End If

        Catch
            ' Any exception above, including running out of lines before the selection, resets the
            ' layout the same way as a rejected selection and closes the sample reader.
            strType = ""
            strDelimiter = ""
            strQualifier = ""
            intColumnNumber = Nothing
            intPositionStart = Nothing
            intPositionEnd = Nothing
            intLength = Nothing
            boolHasHeader = False
            If objTextReader IsNot Nothing Then objTextReader.Close()

            MessageBox.Show(Err.Source & " message (" & Err.Number & "): " & Err.Description)
            If DontImport Then
                'just skip it
            Else : RaiseEvent DetermineFormatComplete(Me, New DNCEventArgs(False, intIndex, intLength, intSettingsIndex))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the next batch of up to intLength + 1 non-empty records from the list file into
    ''' arrNumbers and arrLines. It returns how many records were filled and clears the rest of both
    ''' arrays. Scrub relies on this overload so that each line's text travels with its number.
    ''' </summary>
    Public Function CreatePhoneArray(ByVal intStart As Integer, ByVal intLength As Integer, ByRef arrNumbers() As Long, ByRef arrLines() As String) As Integer
        Try
            '---------------------------------------------------------------------------------------------
            'Open the list file (first time only) and advance by whatever length has already been obtained

            If intStart = 0 Then
                lstFileStream = New FileStream(strFilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                lstTextReader = New StreamReader(lstFileStream)
                lstTextReader = TextReader.Synchronized(lstTextReader)
                _lstlength = lstFileStream.Length
                If boolHasHeader Then
                    lstTextReader.ReadLine()
                End If
            End If

            Dim strLine As String = "BEGIN"
            Dim intCounter As Integer
            Dim intColumnCount As Integer
            Dim intPreviousPosition As Integer
            Dim intNextPosition As Integer
            Dim strPhoneNumber As String

            _lstposition = lstFileStream.Position

            If strType = "Delimited" Then
                Dim blnStartQuoteSet As Boolean = False
                Dim c As Char = CType(strDelimiter, Char)
                Dim q As Char = CType(strQualifier, Char)
                ' A comma delimiter without an explicit qualifier uses double quotes. Other
                ' delimiters keep the null character and so have no quoting.
                If q = Nothing AndAlso c = ","c Then q = """"c

                ' Stops when a batch is full or at end of file. intCounter counts only stored
                ' records, not lines read.
                Do While intCounter <= intLength AndAlso Not strLine Is Nothing
                    strLine = lstTextReader.ReadLine()
                    ' Len returns 0 for Nothing as well as for an empty string, so both the end of
                    ' the file and blank lines are skipped here.
                    If Len(strLine) > 0 Then
                        Try
                            strPhoneNumber = ""
                            intColumnCount = 0
                            blnStartQuoteSet = False
                            intPreviousPosition = 0
                            Do
                                ' Collects every character of the target column except qualifier
                                ' characters. Worked example, column 1: Bob,"(213) 555-1234",CA
                                ' gives "(213) 555-1234", and NumericPart then reduces it to
                                ' 2135551234.
                                For intNextPosition = intPreviousPosition To strLine.Length - 1
                                    If strLine.Chars(intNextPosition) = c AndAlso blnStartQuoteSet = False Then
                                        intColumnCount += 1
                                    ElseIf strLine.Chars(intNextPosition) = q Then
                                        If blnStartQuoteSet Then
                                            If (intNextPosition + 1) < strLine.Length AndAlso strLine.Chars(intNextPosition + 1) = q Then
                                                intNextPosition += 1
                                            Else
                                                blnStartQuoteSet = False
                                            End If
                                        Else
                                            blnStartQuoteSet = True
                                        End If
                                    ElseIf intColumnCount = intColumnNumber Then
                                        strPhoneNumber &= strLine.Chars(intNextPosition)
                                    End If
                                Next

                                ' A qualifier still open at the end of the line means the field
                                ' contains a line break. The next physical line is joined with
                                ' vbCrLf and scanning resumes where it stopped, so one record can
                                ' consume several lines, up to the end of the file.
                                If blnStartQuoteSet Then
                                    If lstTextReader.Peek() = -1 Then Exit Do
                                    strLine &= vbCrLf & lstTextReader.ReadLine()
                                    ' Scanning resumes at the join point, so the fields already
                                    ' counted are not counted again.
                                    intPreviousPosition = intNextPosition
                                End If
                            Loop While blnStartQuoteSet

                            ' The stored text includes any joined lines, so Scrub writes
                            ' multi-line records back out whole.
                            arrLines(intCounter) = strLine

                            ' Formatted numbers are reduced to their digits, and only exactly 10
                            ' digits are accepted.
                            If Not IsNumeric(strPhoneNumber) Then strPhoneNumber = NumericPart(strPhoneNumber)

                            If strPhoneNumber.Length = 10 Then
                                ' The 10-digit string is converted implicitly to a Long.
                                arrNumbers(intCounter) = strPhoneNumber
                            Else
                                If blnSuppressMessages = False Then
                                    Dim suppress As DialogResult = MessageBox.Show("A valid 10 digit phone number could not be found in the following line:" & vbCrLf & _
                                        "--------------------------------------------" & vbCrLf & _
                                        strLine & vbCrLf & _
                                        "--------------------------------------------" & vbCrLf & _
                                        "Please note that no data on this line will be used for looking up numbers." & vbCrLf & vbCrLf & _
                                        "Do you want to supress this message in the future? Press ""YES"" to suppress further messages, press ""NO"" to be informed of each occurance.", "Could Not Find Phone Number", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                                    If suppress = DialogResult.Yes Then blnSuppressMessages = True
                                End If

                                ' A line without 10 digits is still stored, with 5555555555. Its
                                ' area code, 555, is the one Scrub never warns about.
                                arrNumbers(intCounter) = 5555555555
                            End If
                        Catch
                            If blnSuppressMessages = False Then
                                Dim suppress As DialogResult = MessageBox.Show("A valid 10 digit phone number could not be found in the following line:" & vbCrLf & _
                                    "--------------------------------------------" & vbCrLf & _
                                    strLine & vbCrLf & _
                                    "--------------------------------------------" & vbCrLf & _
                                    "Please note that no data on this line will be used for looking up numbers." & vbCrLf & vbCrLf & _
                                    "Do you want to supress this message in the future? Press ""YES"" to suppress further messages, press ""NO"" to be informed of each occurance.", "Could Not Find Phone Number", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                                If suppress = DialogResult.Yes Then blnSuppressMessages = True
                            End If

                            arrNumbers(intCounter) = 5555555555
                        End Try
                        intCounter += 1
                    End If
                Loop

            ElseIf strType = "Fixed" Then
                ' Width of the fixed field. Scrub's DNC lists use positions 0..10, so each line's
                ' first 10 characters are taken.
                Dim intLineDifference As Integer = intPositionEnd - intPositionStart
                Do While intCounter <= intLength AndAlso Not strLine Is Nothing
                    strLine = lstTextReader.ReadLine()
                    If Len(strLine) > 0 Then
                        Try
                            arrLines(intCounter) = strLine

                            ' For "2135551234 Bob" the field is numeric and is stored directly.
                            ' For "213-555-1234 Bob" the field "213-555-12" gives only 8 digits,
                            ' so Substring(0, 10) throws and the Catch stores 5555555555.
                            If IsNumeric(strLine.Substring(intPositionStart, intLineDifference)) Then
                                arrNumbers(intCounter) = strLine.Substring(intPositionStart, intLineDifference)
                            Else
                                strPhoneNumber = NumericPart(strLine.Substring(intPositionStart, intLineDifference))
                                arrNumbers(intCounter) = strPhoneNumber.Substring(0, 10)
                            End If
                        Catch
                            If blnSuppressMessages = False Then
                                Dim suppress As DialogResult = MessageBox.Show("A valid 10 digit phone number could not be found in the following line:" & vbCrLf & _
                                    "--------------------------------------------" & vbCrLf & _
                                    strLine & vbCrLf & _
                                    "--------------------------------------------" & vbCrLf & _
                                    "Please note that no data on this line will be used for looking up numbers." & vbCrLf & vbCrLf & _
                                    "Do you want to supress this message in the future? Press ""YES"" to suppress further messages, press ""NO"" to be informed of each occurance.", "Could Not Find Phone Number", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                                If suppress = DialogResult.Yes Then blnSuppressMessages = True
                            End If

                            arrNumbers(intCounter) = 5555555555
                        End Try
                        intCounter += 1
                    End If
                Loop
            End If

            ' An empty batch means the file is used up, so both the reader and the stream are
            ' closed.
            If intCounter = 0 Then
                lstTextReader.Close()
                lstFileStream.Close()
            End If

            ' Zeros and Nothing fill every slot after the last record. Callers sort only the
            ' filled part, so these values stay at the end, where a zero area code or a Nothing
            ' line marks the end of the data.
            Dim intTempCount As Integer = intCounter
            Do While intCounter <= PhoneNumberCache
                arrNumbers(intCounter) = 0
                arrLines(intCounter) = Nothing
                intCounter += 1
            Loop

            Return intTempCount
        Catch ex As Exception
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & _
                Err.Description & vbCrLf & vbCrLf & _
                "Please report this error to Fabrikam Support by calling (555) 010-0100.  Scrub DNC Pro will now exit.", "Error Determining Creating List Array", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same extraction as the other overload, but it keeps no line text and uses its own reader
    ''' pair. It also reopens the file when that reader has never been created. Import, Contains and
    ''' Scrub's DNC comparison all use it.
    ''' </summary>
    Public Function CreatePhoneArray(ByVal intStart As Integer, ByVal intLength As Integer, ByRef arrNumbers() As Long) As Integer
        Try
            '---------------------------------------------------------------------------------------------
            'Open the list file (first time only) and advance by whatever length has already been obtained

            If intStart = 0 OrElse (dncTextReader Is Nothing) Then
                dncFileStream = New FileStream(strFilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                dncTextReader = New StreamReader(dncFileStream)
                dncTextReader = TextReader.Synchronized(dncTextReader)
                _length = dncFileStream.Length
                If boolHasHeader Then
                    dncTextReader.ReadLine()
                End If
            End If

            Dim strLine As String = "BEGIN"
            Dim intCounter As Integer
            Dim intColumnCount As Integer
            Dim intPreviousPosition As Integer
            Dim intNextPosition As Integer
            Dim strPhoneNumber As String

            ' FileStream.Position includes bytes that StreamReader has already buffered, so the
            ' progress shown by the timer runs ahead of the records actually parsed.
            _position = dncFileStream.Position

            If strType = "Delimited" Then
                Dim blnStartQuoteSet As Boolean = False
                Dim c As Char = CType(strDelimiter, Char)
                Dim q As Char = CType(strQualifier, Char)
                ' Same quoting rule as the other overload: a comma without a qualifier means
                ' double quotes.
                If q = Nothing AndAlso c = ","c Then q = """"c

                Do While intCounter <= intLength AndAlso Not strLine Is Nothing
                    strLine = dncTextReader.ReadLine()
                    If Len(strLine) > 0 Then
                        Try
                            strPhoneNumber = ""
                            intColumnCount = 0
                            blnStartQuoteSet = False
                            intPreviousPosition = 0
                            Do
                                ' Same column scan as the other overload: characters of column
                                ' intColumnNumber are collected, and qualifier characters are
                                ' dropped.
                                For intNextPosition = intPreviousPosition To strLine.Length - 1
                                    If strLine.Chars(intNextPosition) = c AndAlso blnStartQuoteSet = False Then
                                        intColumnCount += 1
                                    ElseIf strLine.Chars(intNextPosition) = q Then
                                        If blnStartQuoteSet Then
                                            If (intNextPosition + 1) < strLine.Length AndAlso strLine.Chars(intNextPosition + 1) = q Then
                                                intNextPosition += 1
                                            Else
                                                blnStartQuoteSet = False
                                            End If
                                        Else
                                            blnStartQuoteSet = True
                                        End If
                                    ElseIf intColumnCount = intColumnNumber Then
                                        strPhoneNumber &= strLine.Chars(intNextPosition)
                                    End If
                                Next

                                If blnStartQuoteSet Then
                                    ' A qualifier still open at end of file stops the join, and
                                    ' the field is parsed as it is.
                                    If dncTextReader.Peek() = -1 Then Exit Do
                                    strLine &= vbCrLf & dncTextReader.ReadLine()
                                    intPreviousPosition = intNextPosition
                                End If
                            Loop While blnStartQuoteSet

                            If Not IsNumeric(strPhoneNumber) Then strPhoneNumber = NumericPart(strPhoneNumber)

                            If strPhoneNumber.Length = 10 Then
                                arrNumbers(intCounter) = strPhoneNumber
                            Else
                                If blnSuppressMessages = False Then
                                    Dim suppress As DialogResult = MessageBox.Show("A valid 10 digit phone number could not be found in the following line:" & vbCrLf & _
                                        "--------------------------------------------" & vbCrLf & _
                                        strLine & vbCrLf & _
                                        "--------------------------------------------" & vbCrLf & _
                                        "Please note that no data on this line will be used for looking up numbers." & vbCrLf & vbCrLf & _
                                        "Do you want to supress this message in the future? Press ""YES"" to suppress further messages, press ""NO"" to be informed of each occurance.", "Could Not Find Phone Number", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                                    If suppress = DialogResult.Yes Then blnSuppressMessages = True
                                End If

                                arrNumbers(intCounter) = 5555555555
                            End If
                        Catch
                            If blnSuppressMessages = False Then
                                Dim suppress As DialogResult = MessageBox.Show("A valid 10 digit phone number could not be found in the following line:" & vbCrLf & _
                                    "--------------------------------------------" & vbCrLf & _
                                    strLine & vbCrLf & _
                                    "--------------------------------------------" & vbCrLf & _
                                    "Please note that no data on this line will be used for looking up numbers." & vbCrLf & vbCrLf & _
                                    "Do you want to supress this message in the future? Press ""YES"" to suppress further messages, press ""NO"" to be informed of each occurance.", "Could Not Find Phone Number", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                                If suppress = DialogResult.Yes Then blnSuppressMessages = True
                            End If

                            arrNumbers(intCounter) = 5555555555
                        End Try
                        intCounter += 1
                    End If
                Loop

            ElseIf strType = "Fixed" Then
                ' Fixed extraction works as in the other overload, minus storing the line.
                Dim intLineDifference As Integer = intPositionEnd - intPositionStart
                Do While intCounter <= intLength AndAlso Not strLine Is Nothing
                    strLine = dncTextReader.ReadLine()
                    If Len(strLine) > 0 Then
                        Try
                            If IsNumeric(strLine.Substring(intPositionStart, intLineDifference)) Then
                                arrNumbers(intCounter) = strLine.Substring(intPositionStart, intLineDifference)
                            Else
                                strPhoneNumber = NumericPart(strLine.Substring(intPositionStart, intLineDifference))
                                arrNumbers(intCounter) = strPhoneNumber.Substring(0, 10)
                            End If
                        Catch
                            If blnSuppressMessages = False Then
                                Dim suppress As DialogResult = MessageBox.Show("A valid 10 digit phone number could not be found in the following line:" & vbCrLf & _
                                    "--------------------------------------------" & vbCrLf & _
                                    strLine & vbCrLf & _
                                    "--------------------------------------------" & vbCrLf & _
                                    "Please note that no data on this line will be used for looking up numbers." & vbCrLf & vbCrLf & _
                                    "Do you want to supress this message in the future? Press ""YES"" to suppress further messages, press ""NO"" to be informed of each occurance.", "Could Not Find Phone Number", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                                If suppress = DialogResult.Yes Then blnSuppressMessages = True
                            End If

                            arrNumbers(intCounter) = 5555555555
                        End Try
                        intCounter += 1
                    End If
                Loop
            End If

            If intCounter = 0 Then
                dncTextReader.Close()
                dncFileStream.Close()
            End If

            Dim intTempCount As Integer = intCounter
            ' The same zero fill lets Import and Scrub find the end of a batch by its zero area
            ' code.
            Do While intCounter <= PhoneNumberCache
                arrNumbers(intCounter) = 0
                intCounter += 1
            Loop

            Return intTempCount
        Catch ex As Exception
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & _
                Err.Description & vbCrLf & vbCrLf & _
                "Please report this error to Fabrikam Support by calling (555) 010-0100.  Scrub DNC Pro will now exit.", "Error Creating List Array", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole file batch by batch and binary-searches each sorted batch, so memory stays
    ''' at one batch no matter how large the file is. Each call starts again from the top of the
    ''' file, because the first request passes 0.
    ''' </summary>
    Public Function Contains(ByVal nPhoneNumber As Long) As Boolean
        Dim intSubCount As Integer = 0
        Dim intCounter As Integer = 0
        Dim arrPhoneNumbers(PhoneNumberCache) As Long

        '--------------------------------------------------------------------------------------------------
        'Since each call list will be too large to load into memory, instead of just loading the list into
        'memory, loading the list will be read in the size defined in PhoneNumberCache and compared against
        'the number passed to the function.  Once the number is found, the function will immediately exit.
        'Likewise, if the entire list is read, but not found, the function will exit as well.

        Do
            intSubCount = CreatePhoneArray(intCounter, PhoneNumberCache, arrPhoneNumbers)
            intCounter += intSubCount
            ' Only the filled part is sorted. The zeros stay behind it and are kept out of the
            ' search range.
            Array.Sort(arrPhoneNumbers, 0, intSubCount)
            If Array.BinarySearch(arrPhoneNumbers, 0, intSubCount, nPhoneNumber) >= 0 Then
                ' The reader is closed as soon as the number is found. Later calls reopen the file
                ' because they pass 0.
                dncTextReader.Close()
                Return True
            End If
        Loop While intSubCount > 1

        Return False
    End Function

    Public Function Import() As Integer
        Try
            '--------------------------------------------------------------------------------------------------
            'Define some variables.  The first two are used to track the progress
            'of reading the contents of the file.  The third is used as an array of
            'phone numbers for manipulating data.  The next two variables are used
            'to track the area code of the current number being compared against
            'and the area code of the previous number.  The remaining variables are
            'used for file I/O.

            Dim intPhoneLineCount As Integer = 0
            ' The running total is passed as intStart, so only the first call, with 0, opens the
            ' file.
            Dim intTotalCount As Integer = 0
            Dim arrPhoneNumbers(PhoneNumberCache) As Long
            ' Starting both at -1 guarantees that the first number opens an output file.
            Dim nCurrAreaCode, nPrevAreaCode As Int16
            nCurrAreaCode = -1
            nPrevAreaCode = -1
            Dim nPhoneNumber As Long
            Dim strAppPath As String
            Dim intPeriodPosition, intFileNamePosition As Integer
            Dim strFileName As String
            Dim objOutputFile As TextWriter

            '----------------------------------------------------------------------------------------------------------
            'Used to set the path to the current executable, used for saving DNC numbers

            Dim objAssemblyInfo As New AssemblyInfo
            strAppPath = Replace(Replace(Replace(Replace(objAssemblyInfo.CodeBase, "file:///", ""), "/bin", ""), objAssemblyInfo.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)

            '------------------------------------------------------------------------------------------------------------------
            'Used to set the input file name (without the ".csv") which is used in the output file(area code) (ex: "DNC_List_CA.txt")

            intFileNamePosition = strFilePath.LastIndexOf(IO.Path.DirectorySeparatorChar)
            intPeriodPosition = strFilePath.LastIndexOf(".")
            If intPeriodPosition = -1 Then
                intPeriodPosition = strFilePath.Length
            End If
            strFileName = strFilePath.Substring(intFileNamePosition + 1, (intPeriodPosition - intFileNamePosition - 1))

            '-----------------------------------------------------------------------------------------------------------
            'Because the user can choose to run different lists at different times, however Scrub DNC will not run if the
            'DNC directory does not exist, this will check for it, and if it doesn't exist, it should create it.

            If Directory.Exists(strAppPath & "DNC" & IO.Path.DirectorySeparatorChar) = False Then
                Directory.CreateDirectory(strAppPath & "DNC" & IO.Path.DirectorySeparatorChar)
            End If

            '--------------------------------------------------------------------------------------------------------
            'Add starting time for progress keeping
            timeStart = Now()
            ' The timer's Elapsed handler reports _position and _length, which the numbers-only
            ' CreatePhoneArray overload updates during this loop.
            tmrProgress.Enabled = True
            Do
                intPhoneLineCount = CreatePhoneArray(intTotalCount, PhoneNumberCache, arrPhoneNumbers)
                intTotalCount += intPhoneLineCount
                Array.Sort(arrPhoneNumbers, 0, intPhoneLineCount)

                ' --------------------------------------------------------------------------------------------------------------------------------------
                ' Since the list is sorted, the way this design works is that areacodes are compared.  Once the area code changes
                ' it is time to save the file to the new areacode file.

                For Each nPhoneNumber In arrPhoneNumbers
                    ' The area code is the number divided by 10,000,000 and rounded down:
                    ' 2135551234 gives 213.
                    nCurrAreaCode = CShort(Math.Floor(nPhoneNumber / 10000000))
                    If nCurrAreaCode <> nPrevAreaCode Then
                        ' A zero area code means the sorted records have run out and the zero fill
                        ' has begun.
                        If nCurrAreaCode = 0 Then Exit For
                        If Not objOutputFile Is Nothing Then objOutputFile.Close()
                        ' Files are named after the source file and the area code, for example
                        ' CA.213, and opened for append, so importing the same file twice writes
                        ' its numbers twice. Because nPrevAreaCode carries over between batches, a
                        ' batch that continues the same area code keeps writing to the open
                        ' writer.
                        objOutputFile = New StreamWriter(strAppPath & "DNC" & IO.Path.DirectorySeparatorChar & strFileName & "." & nCurrAreaCode, True)
                        objOutputFile = TextWriter.Synchronized(objOutputFile)
                    End If
                    objOutputFile.WriteLine(nPhoneNumber.ToString)
                    nPrevAreaCode = nCurrAreaCode
                Next nPhoneNumber

                '-----------------------------------------------------------------------------------------------------------------------------
                'If the number of items gathered is less than the cache, then assume that the entire file has been read.
            Loop While intPhoneLineCount > 1
            tmrProgress.Enabled = False
            ' The writer for the last area code is closed here. Earlier writers were closed
            ' whenever the area code changed.
            objOutputFile.Close()
            ' The total becomes the Length reported through DetermineFormatComplete.
            intLength = intTotalCount
            Return intLength

        Catch
            ' On failure the function returns 0, which DetermineFormat then stores as the length.
            tmrProgress.Enabled = False
            MessageBox.Show("Import Message: " & Err.Description & vbCrLf & "line: " & Err.Erl)
        End Try
    End Function

    ''' <summary>
    ''' Scrubs the list in batches. Each batch is sorted by number with its lines, every run of one
    ''' area code is compared against each DNC file named for that code, and matches are flagged in
    ''' arrOnDNCList. The flagged lines go to the _DNC file and the rest to _CLEAN. Area codes with
    ''' no DNC file are warned about once and left unflagged, so their lines count as clean.
    ''' </summary>
    Public Sub Scrub()
        ' Each array is one slot larger than CreatePhoneArray fills, so the last slot always stays
        ' 0 or Nothing.
        Dim arrPhoneNumbers(PhoneNumberCache + 1) As Long
        Dim arrTempNumbers(PhoneNumberCache + 1) As Long
        Dim arrListLines(PhoneNumberCache + 1) As String
        Dim nCurrAreaCode As Int16 = -1
        Dim nPrevAreaCode As Int16 = -1
        Dim nSubAreaCode As Int16 = -1
        Dim arrOnDNCList(PhoneNumberCache) As Boolean
        Dim intListTotalLineCount As Integer = 0
        Dim intIterations As Integer = 0
        Dim intTempCount As Integer = 0
        Dim intListCount As Integer = 0
        Dim strAppPath As String
        Dim intFirstLine, intTempLine, intPosCounter, intCount As Integer
        Dim strCleanListPath, strDNCListPath As String
        Dim objLists As ArrayList
        Dim strFileSearch() As String
        Dim strListFile As String
        Dim intFileSlash As Integer
        Dim nPrevSubAreaCode As Int16
        Dim strDNCListDir As String
        Dim nWarnedAreaCode As Integer
        Dim blnFirstRun As Boolean
        Dim intClean, intDNC As Integer
        Dim objCleanStream As StreamWriter
        Dim objDNCStream As StreamWriter
        Dim objNewList As CallList
        Dim objDNCList As CallList

        '--------------------------------------------------------------------------------------------------------------
        'Create new file name for output list(s)

        Try
            ' InStrRev is 1-based. For "C:\l\CA.csv" it returns 8, Substring(0, 7) gives
            ' "C:\l\CA", and Replace with start 8 returns only ".csv" rewritten as "_CLEAN.csv",
            ' which together make "C:\l\CA_CLEAN.csv".
            strCleanListPath = strFilePath.Substring(0, InStrRev(strFilePath, ".") - 1) & Replace(strFilePath, ".", "_CLEAN.", InStrRev(strFilePath, "."))
            strDNCListPath = strFilePath.Substring(0, InStrRev(strFilePath, ".") - 1) & Replace(strFilePath, ".", "_DNC.", InStrRev(strFilePath, "."))

        Catch
            ' A path with no period makes InStrRev return 0 and Substring(0, -1) throw, so the
            ' suffix is simply appended.
            strCleanListPath = strFilePath & "_CLEAN"
            strDNCListPath = strFilePath & "_DNC"

        End Try

        '-----------------------------------------------------------------------------------------------------------------
        Dim objAssembly As New AssemblyInfo
        strAppPath = Replace(Replace(Replace(Replace(objAssembly.CodeBase, "file:///", ""), "/bin", ""), objAssembly.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)
        ' The folder Import writes to. Scrub finds the DNC files for an area code here by
        ' extension.
        strDNCListDir = strAppPath & "DNC" & IO.Path.DirectorySeparatorChar

        '-----------------------------------------------------------------------------------------------------------------
        objLists = New ArrayList
        blnFirstRun = True 'True = First Run, False = Not First Run
        intClean = 0
        intDNC = 0
        nWarnedAreaCode = -1
        nPrevSubAreaCode = -1

        Try
            timeStart = Now
            Do
                'Reset arrOnDNCList to all false
                intCount = 0
                ' Flags are cleared for each batch because they index sorted positions within the
                ' batch, not lines of the file.
                Do
                    arrOnDNCList(intCount) = False
                    intCount += 1
                Loop While intCount <= PhoneNumberCache
                nCurrAreaCode = -1
                nPrevAreaCode = -1
                nSubAreaCode = -1

                ' intIterations is 0 only on the first pass, which opens the list file. Later
                ' passes continue from the open reader.
                intListTotalLineCount = CreatePhoneArray(intIterations, PhoneNumberCache, arrPhoneNumbers, arrListLines) 'lines of raw file
                intIterations += intListTotalLineCount
                ' Sorting the line texts with their numbers as keys keeps each line paired with
                ' its number. As a result, arrOnDNCList indexes sorted positions, and both output
                ' files come out ordered by phone number, not by input order.
                Array.Sort(arrPhoneNumbers, arrListLines, 0, intListTotalLineCount)

                intPosCounter = 0
                Do 'position in raw list
                    ' Progress counts positions within the current batch, starting again at 0 for
                    ' every batch, against the total in intLength.
                    If intPosCounter > 0 Then
                        Dim objStatus As New StatusEventArgs(intPosCounter, intLength, timeStart)
                        RaiseEvent ReportStatus(Me, objStatus)
                    End If

                    '----------------------------------------------------------------------------------------------------------------
                    'Set the current area code and compare against the previous area code and toggle
                    'which file that is being processed.

                    nCurrAreaCode = CShort(Math.Floor(arrPhoneNumbers(intPosCounter) / 10000000))
                    ' At the start of a batch the comparison area code is set to the first
                    ' number's area code.
                    If intPosCounter Mod PhoneNumberCache = 0 Then nSubAreaCode = nCurrAreaCode 'reset subareacode when we reset array position

                    ' Only the first number of each area code loads DNC files. The other numbers
                    ' in that run are handled by the scan further down.
                    If nCurrAreaCode <> nPrevAreaCode Then
                        ' Zero marks the zero-filled tail, so the rest of the batch holds no
                        ' records.
                        If nCurrAreaCode = 0 Then Exit Do 'this will mark when zeros have been encountered
                        intFirstLine = intPosCounter
                        ' Matches every file in the DNC folder whose extension is this area code,
                        ' one per imported DNC source.
                        strFileSearch = System.IO.Directory.GetFiles(strDNCListDir, "*." & nCurrAreaCode)
                        If strFileSearch.Length < 1 Then 'there are no lists for the area code found item
                            ' 555 is the area code of the 5555555555 value stored for lines
                            ' without a usable number, so those lines never raise this warning.
                            ' nWarnedAreaCode remembers only the most recently warned area code.
                            If nWarnedAreaCode <> nCurrAreaCode And nCurrAreaCode <> 555 Then
                                Dim strState As String
                                Dim objReader As New StreamReader(strAppPath & "areacodes.csv")
                                ' The first line of areacodes.csv is read and discarded before the
                                ' loop, so lines are compared only from the second one on.
                                Dim strStateCSV As String = objReader.ReadLine()
                                strState = nCurrAreaCode.ToString & ",NOT VALID,NA,NA"
                                Try
                                    Do While Not strStateCSV Is Nothing
                                        ' Past the last line ReadLine returns Nothing, Substring
                                        ' throws, and the Catch keeps the NOT VALID text.
                                        strStateCSV = objReader.ReadLine()
                                        If CShort(strStateCSV.Substring(0, 3)) = nCurrAreaCode Then
                                            strState = strStateCSV
                                            Exit Do
                                        End If
                                    Loop
                                    objReader.Close()
                                Catch
                                    objReader.Close()
                                    strState = nCurrAreaCode.ToString & ",NOT VALID,NA,NA"
                                End Try

                                ' Splits into at most four fields. The second field is the state
                                ' name shown in the warning, or NOT VALID when the area code was
                                ' not found.
                                Dim strReply() As String = Split(strState, ",", 4)

                                MessageBox.Show("WARNING: Your call list contains numbers in the """ & nCurrAreaCode & """ area code, however no DNC list containing that area code has been imported.  It is suggested that you import a DNC list for that area code." & vbCrLf & vbCrLf & _
                                    "Information regarding obtaining a DNC List for the state of " & strReply(1) & " can be found by selecting ""State DNC Lists"" from the ""DNC Information"" menu." & vbCrLf & vbCrLf & _
                                    "As a result, all numbers in the """ & nCurrAreaCode & """ area code will be marked as CLEAN.", _
                                    strReply(1) & " Area Code " & nCurrAreaCode & " Not Imported", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                nWarnedAreaCode = nCurrAreaCode
                            End If
                            ' nPrevAreaCode is not updated here, so every following number in this
                            ' area code comes back to this branch one position at a time and is
                            ' left unflagged.
                            intPosCounter += 1
                            Continue Do
                        Else
                            'there are lists to imported for this areacode
                            objLists = New ArrayList 'clean out lists
                            For Each strListFile In strFileSearch
                                intFileSlash = strListFile.LastIndexOf(IO.Path.DirectorySeparatorChar)

                                strListFile = strListFile.Substring(intFileSlash + 1)
                                ' Removing the last four characters drops the period and a
                                ' three-digit area code, so the log shows the source name of the
                                ' DNC file.
                                WriteLog(nCurrAreaCode, strListFile.Substring(0, strListFile.Length - 4))
                                ' Set to the new area code so that the comparison setup below uses
                                ' the current number's area code instead of the previous
                                ' position's.
                                nPrevSubAreaCode = nCurrAreaCode

                                ' Worked example for a DNC line "2135551234": the header scan
                                ' finds a phone number, so there is no header; the selection 0..10
                                ' fails the start test and becomes Fixed 0..10. Skip import is
                                ' set, so no files are written. TotalLength 55 only matters when
                                ' the selection ends at 55.
                                objNewList = New CallList(strDNCListDir & strListFile, 0, 10, 55, True)
                                ' Each DNC CallList raises DetermineFormatComplete on itself, not
                                ' on the list being scrubbed.
                                objNewList.DetermineFormat()
                                objLists.Add(objNewList)
                            Next
                        End If
                    End If

                    'Loop through each list in the DNC directory for this areacode
                    For Each objDNCList In objLists
                        'For each item, activate the list and get all file arrays
                        Do
                            ' intListCount is reset to 0 after each area code, so the first call
                            ' for every DNC list opens its file. Later calls read it in further
                            ' batches until it is used up.
                            intTempCount = objDNCList.CreatePhoneArray(intListCount, PhoneNumberCache, arrTempNumbers)
                            intListCount += intTempCount
                            Array.Sort(arrTempNumbers, 0, intTempCount)

                            'Set NextSubAreaCode
                            If intPosCounter Mod PhoneNumberCache > 0 Then nSubAreaCode = CShort(Math.Floor(arrPhoneNumbers(intPosCounter - 1) / 10000000))
                            ' On the first DNC batch for a new area code, the previous position
                            ' still holds the old code. Because nPrevSubAreaCode equals the
                            ' current code, the comparison switches to the area code at
                            ' intPosCounter.
                            If nSubAreaCode = nWarnedAreaCode OrElse nPrevSubAreaCode = CShort(Math.Floor(arrPhoneNumbers(intPosCounter) / 10000000)) Then nSubAreaCode = CShort(Math.Floor(arrPhoneNumbers(intPosCounter) / 10000000))

                            'compare file numbers to main list
                            For intTempLine = intFirstLine To PhoneNumberCache
                                nCurrAreaCode = CShort(Math.Floor(arrPhoneNumbers(intTempLine) / 10000000))
                                If nCurrAreaCode <> nSubAreaCode Then
                                    intTempLine -= 1
                                    Exit For
                                End If

                                ' Positive numbers only, so zero-filled slots are never flagged.
                                If arrPhoneNumbers(intTempLine) > 0 _
                                        AndAlso Array.BinarySearch(arrTempNumbers, 0, intTempCount, arrPhoneNumbers(intTempLine)) >= 0 Then _
                                        arrOnDNCList(intTempLine) = True

                                nSubAreaCode = nCurrAreaCode
                                ' Recording the area code here keeps the next position of the same
                                ' run from reloading the DNC files.
                                nPrevAreaCode = nCurrAreaCode
                            Next intTempLine

                            ' Moves the position to the last entry of this area code run. The
                            ' increment below then lands on the first entry of the next run.
                            If intTempLine > 0 Then intPosCounter = intTempLine
                            ' When the only number of its area code sits at position 0, the scan
                            ' stops with intTempLine 0 and the line above cannot move the
                            ' position, so this step moves it past that entry.
                            If intPosCounter = 0 AndAlso CShort(Math.Floor(arrPhoneNumbers(intPosCounter) / 10000000)) <> CShort(Math.Floor(arrPhoneNumbers(intPosCounter + 1) / 10000000)) Then intPosCounter += 1

                            'get next file array
                        Loop While intTempCount > 1
                    Next objDNCList
                    'Next list
                    If intTempLine = 0 Then intPosCounter -= 1
                    ' The next area code's DNC lists must start reading at 0, which reopens each
                    ' file.
                    intListCount = 0
                    intPosCounter += 1

                    'Loop back to position in raw list till all numbers are read
                    If intPosCounter > PhoneNumberCache Then Exit Do
                Loop

                'Write output files
                Try
                    ' The first batch creates or overwrites both files; later batches append to
                    ' them.
                    objCleanStream = New StreamWriter(strCleanListPath, Not blnFirstRun)
                    objDNCStream = New StreamWriter(strDNCListPath, Not blnFirstRun)
                    ' The header is written only on the first batch, and only when DetermineFormat
                    ' found one.
                    If blnFirstRun AndAlso boolHasHeader Then
                        objDNCStream.WriteLine(strHeader)
                        objCleanStream.WriteLine(strHeader)
                    End If

                    ' On this path only the first 100 lines, counted across batches through
                    ' intExported, go to the output files. intDNC and intClean still count every
                    ' line, so the totals in the log and in ScrubComplete cover the whole list.
                    If ActiveLock1.RegisteredUser = False Then
                        intPosCounter = 0
                        ' Stops at the first Nothing line, which is where the zero-filled tail
                        ' begins after the sort.
                        Do While arrListLines(intPosCounter) IsNot Nothing
                            If arrOnDNCList(intPosCounter) = True Then
                                If intExported < 100 Then
                                    objDNCStream.WriteLine(arrListLines(intPosCounter))
                                End If
                                intDNC += 1
                            Else
                                If intExported < 100 Then
                                    objCleanStream.WriteLine(arrListLines(intPosCounter))
                                End If
                                intClean += 1
                            End If
                            intExported += 1
                            intPosCounter += 1
                            If intPosCounter > PhoneNumberCache Then Exit Do
                        Loop

                        ' The last pass reads no lines and adds no second notice.
                        If intListTotalLineCount > 0 Then
                            objDNCStream.WriteLine("*** THIS FILE WAS GENERATED WITH A TRIAL VERSION OF SCRUB DNC AND IS NOT COMPLETE. PLEASE REGISTER FOR COMPLETE SCRUBBING. http://www.registerhere.example ***")
                            objCleanStream.WriteLine("*** THIS FILE WAS GENERATED WITH A TRIAL VERSION OF SCRUB DNC AND IS NOT COMPLETE. PLEASE REGISTER FOR COMPLETE SCRUBBING. http://www.registerhere.example ***")
                        End If
                    Else
                        ' Every line of the batch goes to exactly one of the two files, in sorted
                        ' number order.
                        intPosCounter = 0
                        Do While arrListLines(intPosCounter) IsNot Nothing
                            If arrOnDNCList(intPosCounter) = True Then
                                objDNCStream.WriteLine(arrListLines(intPosCounter))
                                intDNC += 1
                            Else
                                objCleanStream.WriteLine(arrListLines(intPosCounter))
                                intClean += 1
                            End If 'marked or not marked
                            intPosCounter += 1
                            If intPosCounter > PhoneNumberCache Then Exit Do
                        Loop
                    End If
                    objCleanStream.Close()
                    objDNCStream.Close()
                Catch
                    ' A write failure is reported and scrubbing carries on with the next batch.
                    MessageBox.Show("ERROR (LINE " & Err.Erl & "):" & Err.Description, "Write File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
                ' Later batches append to the files the first batch created.
                blnFirstRun = False
            Loop While intListTotalLineCount > 1
            ' Integer totals widen to Long, which selects the summary overload of WriteLog.
            WriteLog(intClean, intDNC)
            Dim objScrubEvent As New ScrubEventArgs(intClean, intDNC)
            RaiseEvent ScrubComplete(Me, objScrubEvent)
        Catch ex As Exception
            MessageBox.Show("ERROR ON LINE " & Err.Erl & ":" & vbCrLf & Err.Description & vbCrLf & "currNum: " & intPosCounter)
        End Try
    End Sub
    ''' <summary>
    ''' Appends one line per DNC file loaded, naming the area code, this list's file name and the
    ''' DNC source, to scrubbing.log beside the executable.
    ''' </summary>
    Private Sub WriteLog(ByVal nAreaCode As Short, ByVal nDNCList As String)
        Dim objAssembly As New AssemblyInfo
        Dim strAppPath As String = Replace(Replace(Replace(Replace(objAssembly.CodeBase, "file:///", ""), "/bin", ""), objAssembly.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)
        Dim strFileName As String
        Dim intFilePeriod, intFileSlash As Integer
        Try
            intFileSlash = strFilePath.LastIndexOf(IO.Path.DirectorySeparatorChar)
            intFilePeriod = strFilePath.LastIndexOf(".")
            If intFilePeriod = -1 Then intFilePeriod = strFilePath.Length
            ' Same name extraction as in Import. If it fails, the Catch falls back to the full
            ' path.
            strFileName = strFilePath.Substring(intFileSlash + 1, intFilePeriod - intFileSlash - 1)
        Catch
            strFileName = strFilePath
        End Try

        Dim objLog As TextWriter
        ' Opened for append and closed after every line, so the log builds up across runs.
        objLog = New StreamWriter(strAppPath & "scrubbing.log", True)
        objLog = TextWriter.Synchronized(objLog)
        objLog.WriteLine(Now & vbTab & "Area code " & nAreaCode & " in """ & strFileName & """ was compared against """ & nDNCList & """")

        objLog.Close()
    End Sub

    ''' <summary>
    ''' Appends the final totals followed by a blank line, which separates one run from the next in
    ''' the log.
    ''' </summary>
    Private Sub WriteLog(ByVal nClean As Long, ByVal nDNC As Long)
        Dim objAssembly As New AssemblyInfo
        Dim strAppPath As String = Replace(Replace(Replace(Replace(objAssembly.CodeBase, "file:///", ""), "/bin", ""), objAssembly.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)
        Dim strFileName As String
        Dim intFilePeriod, intFileSlash As Integer
        Try
            intFileSlash = strFilePath.LastIndexOf(IO.Path.DirectorySeparatorChar)
            intFilePeriod = strFilePath.LastIndexOf(".")
            If intFilePeriod = -1 Then intFilePeriod = strFilePath.Length
            strFileName = strFilePath.Substring(intFileSlash + 1, intFilePeriod - intFileSlash - 1)
        Catch
            strFileName = strFilePath
        End Try

        Dim objLog As TextWriter
        objLog = New StreamWriter(strAppPath & "scrubbing.log", True)
        objLog = TextWriter.Synchronized(objLog)
        ' FormatNumber is called with no decimals and with digit grouping, so 1234 is written as
        ' 1,234 in the current culture.
        objLog.WriteLine(Now & vbTab & FormatNumber(nClean, 0, TriState.False, TriState.False, TriState.True) & " clean numbers were saved to """ & strFileName & "_CLEAN"" and " & FormatNumber(nDNC, 0, TriState.False, TriState.False, TriState.True) & " DNC numbers were saved to """ & strFileName & "_DNC"" of " & FormatNumber(nClean + nDNC, 0, TriState.False, TriState.False, TriState.True) & " total numbers.")
        objLog.WriteLine("")
        objLog.Close()
    End Sub

    ''' <summary>
    ''' Keeps digits and drops everything else. "(213) 555-1234" gives "2135551234"; an empty input
    ''' returns an empty string.
    ''' </summary>
    Private Function NumericPart(ByVal strNumber As String) As String
        Dim strReturnNumber As String = ""

        For intCount As Integer = 0 To strNumber.Length - 1
            If Char.IsDigit(strNumber.Chars(intCount)) Then
                strReturnNumber &= strNumber.Chars(intCount)
            End If
        Next

        Return strReturnNumber
    End Function

    ''' <summary>
    ''' Accepts a string with exactly 10 digits and nothing after the tenth digit. Non-digit
    ''' characters are allowed only at certain indexes. It is used only to decide whether the first
    ''' line is a header. For example, "(213) 555-1234", "213-555-1234" and "2135551234" all pass.
    ''' </summary>
    Private Function IsPhoneNumber(ByVal strPhoneNumber As String) As Boolean
        Dim blnInvalid As Boolean
        Dim intCharacterCount As Integer
        Try
            Dim chrCharacter As Char

            For intStringCount As Integer = 0 To strPhoneNumber.Length - 1
                ' Any character after the tenth digit, including more digits, rejects the string.
                ' This check runs before the next character is read.
                If intCharacterCount = 10 Then
                    blnInvalid = True
                    Exit For
                End If

                chrCharacter = strPhoneNumber.Chars(intStringCount)

                If Char.IsDigit(chrCharacter) Then
                    intCharacterCount += 1
                Else
                    ' A non-digit at index 0 is accepted when it is "(" or when index 4 holds ")".
                    ' A string shorter than five characters throws here and returns False.
                    If intStringCount = 0 AndAlso chrCharacter <> "("c AndAlso strPhoneNumber.Chars(4) <> ")"c Then
                        blnInvalid = True
                        Exit For
                    End If
                    ' Index 3 is where the separator after a bare area code goes, as in
                    ' 213-555-1234, and it accepts only the listed characters.
                    If intStringCount = 3 AndAlso chrCharacter <> "."c AndAlso chrCharacter <> "/"c AndAlso chrCharacter <> "-"c AndAlso chrCharacter <> " "c AndAlso chrCharacter <> ","c Then
                        blnInvalid = True
                        Exit For
                    End If
                    ' Index 5 is where the space after ")" goes, as in (213) 555-1234.
                    If intStringCount = 5 AndAlso chrCharacter <> " "c Then
                        blnInvalid = True
                        Exit For
                    End If
                    ' Index 7 accepts a period or a hyphen, the separator in 213.555.1234 or
                    ' 213-555-1234.
                    If intStringCount = 7 AndAlso chrCharacter <> "."c AndAlso strPhoneNumber.Substring(7, 1) <> "-" Then
                        blnInvalid = True
                        Exit For
                    End If
                    ' Indexes 8 and 9 accept only a hyphen, the separator in the bracketed form.
                    If intStringCount = 8 AndAlso chrCharacter <> "-"c Then
                        blnInvalid = True
                        Exit For
                    End If
                    If intStringCount = 9 AndAlso chrCharacter <> "-"c Then
                        blnInvalid = True
                        Exit For
                    End If
                    ' Line breaks and tabs are never allowed. Substring(index, 2) throws when a
                    ' non-digit is the last character, so such strings return False through the
                    ' Catch.
                    If chrCharacter = vbTab OrElse chrCharacter = vbCr OrElse chrCharacter = vbLf OrElse strPhoneNumber.Substring(intStringCount, 2) = vbCrLf Then
                        blnInvalid = True
                        Exit For
                    End If
                End If
            Next

            If intCharacterCount = 10 And Not blnInvalid Then
                Return True
            Else
                Return False
            End If

        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs only while Import has the timer enabled, reporting how far the numbers-only reader has
    ''' got through the stream.
    ''' </summary>
    Private Sub tmrProgress_Tick(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrProgress.Elapsed
        Dim objStatus As New StatusEventArgs(_position, _length, timeStart)
        RaiseEvent ReportStatus(Me, objStatus)
    End Sub
End Class
