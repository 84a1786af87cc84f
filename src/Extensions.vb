#Region " Imports "

Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions

#End Region

''' <summary>
''' A collection of extensions and methods I've picked up over the years
''' </summary>
Friend Module Extensions

    Public Function GetMemory() As Long
        Return Process.GetCurrentProcess().WorkingSet64
    End Function

    ''' <summary>
    ''' Flattens a NameValueCollection into a string.
    ''' </summary>
    ''' <param name="Source">The NameValueCollection to flatten</param>
    Public Function Flatten(ByVal Source As NameValueCollection) As String
        Dim builder As New StringBuilder
        For c As Integer = 0 To Source.Count - 1
            ' For a key with several values, Item returns them joined with commas.
            builder.AppendLine(Source.Keys.Item(c) & ": " & Source.Item(c))
        Next
        Return builder.ToString.Trim
    End Function

    ''' <summary>
    ''' Flattens a collection of values into a string.
    ''' </summary>
    ''' <param name="Source">The collection to flatten</param>
    Public Function Flatten(ByVal Source As IEnumerable(Of String)) As String
        Dim builder As New StringBuilder
        For Each line As String In Source
            ' A line that is only a newline is appended as-is rather than with AppendLine, so it
            ' adds one line break instead of two.
            If line.Equals(ControlChars.NewLine) Then 'if the line is a newline disregard the linefeed
                builder.Append(line)
            Else
                builder.AppendLine(line)
            End If
        Next
        ' Trim removes the final line break from AppendLine and any leading or trailing blank
        ' lines or spaces.
        Return builder.ToString.Trim
    End Function

    ''' <summary>
    ''' Finds and returns all items in a namevalue collection that use the specified key
    ''' </summary>
    ''' <param name="Source">The NameValueCollection to search in</param>
    ''' <param name="Key">The key of the objects to look for</param>
    ''' <returns>an array of results</returns>
    Public Function GetValues(ByVal Source As NameValueCollection, ByVal Key As String) As String()
        Dim Values As New List(Of String)
        For c As Integer = 0 To Source.Count - 1
            ' Keys are compared case-sensitively with Equals, unlike the collection's own key
            ' lookup, which ignores case.
            If Source.Keys(c).Equals(Key) Then
                Values.Add(Source.Item(c))
            End If
        Next
        Return Values.ToArray
    End Function

    ''' <summary>
    ''' Returns the index of the first key that matches the search, or -1 if not found
    ''' </summary>
    ''' <param name="Source">The NameValueCollection to search in</param>
    ''' <param name="Key">The key of the object to look for</param>
    ''' <returns>an integer value specifying the items index</returns>
    Public Function FindKey(ByVal Source As NameValueCollection, ByVal Key As String) As Integer
        Dim Pos As Integer = -1
        For c As Integer = 0 To Source.Count - 1
            ' Same case-sensitive comparison as GetValues; only the first matching index is
            ' returned.
            If Source.Keys(c).Equals(Key) Then
                Pos = c
                Exit For
            End If
        Next
        Return Pos
    End Function

    ''' <summary>
    ''' Generates a random number within a range and can be called concurrently
    ''' </summary>
    ''' <param name="Min">The minimum number to include</param>
    ''' <param name="Max">The maximum number to include</param>
    ''' <returns>an integer value within the specified range</returns>
    Public Function GetRandom(ByVal Min As Integer, ByVal Max As Integer) As Integer
        ' Static keeps one Random across all calls, so quick successive calls don't reseed from
        ' the same clock tick and repeat values. Max is exclusive, as in Random.Next: GetRandom(0,
        ' 10) returns 0 through 9.
        ' Random is not thread-safe, so calls take turns on it.
        Static Generator As New Random
        SyncLock Generator
            Return Generator.Next(Min, Max)
        End SyncLock
    End Function

    ''' <summary>
    ''' Loads a list from file into the target list, replacing its contents.
    ''' </summary>
    ''' <param name="Source">The list to add values to</param>
    ''' <param name="title">The text to display in the dialog's title bar</param>
    ''' <returns>A string containing the path to the file that was loaded, or an empty string if no file was loaded</returns>
    Public Function LoadList(ByVal Source As List(Of String), ByVal title As String) As String
        Using dialog As New OpenFileDialog
            With dialog
                .Title = title
                .Filter = "Text files|*.txt"
                .DefaultExt = ".txt"
                .CheckFileExists = True
                .CheckPathExists = True
                If (.ShowDialog = Windows.Forms.DialogResult.OK) AndAlso (Not String.IsNullOrEmpty(.FileName)) Then
                    Using reader As New StreamReader(.FileName)
                        Dim Line As String = String.Empty
                        ' The list is cleared only after a file is chosen and opened; a cancelled
                        ' dialog leaves it untouched and returns an empty string.
                        Source.Clear()
                        Do While Not reader.EndOfStream
                            Line = reader.ReadLine
                            ' Every line is kept, including empty ones.
                            Source.Add(Line)
                        Loop
                        reader.Close()
                    End Using
                    Return .FileName
                End If
            End With
        End Using
        Return String.Empty
    End Function

    ''' <summary>
    ''' Saves a list to file using a save file dialog
    ''' </summary>
    ''' <param name="Source">The list to save</param>
    ''' <param name="title">The text to display in the dialog's title bar</param>
    ''' <returns>A string containing the path to the file that was saved, or an empty string if not saved</returns>
    Public Function SaveList(ByVal Source As List(Of String), ByVal title As String) As String
        Using dialog As New SaveFileDialog
            With dialog
                .Title = title
                .Filter = "Text files|*.txt"
                .DefaultExt = ".txt"
                .CheckFileExists = False
                .CheckPathExists = True
                If (.ShowDialog = Windows.Forms.DialogResult.OK) AndAlso (Not String.IsNullOrEmpty(.FileName)) Then
                    ' An existing file is overwritten; each item becomes one line, in list order.
                    Using writer As New StreamWriter(.FileName)
                        For c As Integer = 0 To Source.Count - 1
                            writer.WriteLine(Source.Item(c))
                        Next
                        writer.Close()
                    End Using
                    Return .FileName
                End If
            End With
        End Using
        Return String.Empty
    End Function

    ''' <summary>
    ''' Loads a list from file into the target list, replacing its contents.
    ''' </summary>
    ''' <param name="Source">The list to add values to</param>
    ''' <param name="filename">The file to load</param>
    Public Sub LoadFile(ByVal Source As List(Of String), ByVal filename As String)
        Using reader As New StreamReader(filename)
            Dim Line As String = String.Empty
            ' Clear runs after the reader has opened the file, so a missing or locked file throws
            ' before the list is changed.
            Source.Clear()
            Do While Not reader.EndOfStream
                Line = reader.ReadLine
                Source.Add(Line)
            Loop
        End Using
    End Sub

    ''' <summary>
    ''' Removes any strings not matched by the specified search criterea
    ''' </summary>
    ''' <param name="Source">The List to check</param>
    ''' <param name="Search">The value required to remain in the list</param>
    Public Sub RemoveInvalid(ByVal Source As List(Of String), ByVal Search As String)
        Try
            SyncLock Source
                Source.RemoveAll(Function(x) Not x.Contains(Search))
            End SyncLock
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the next item from the source and removes it from the list
    ''' </summary>
    ''' <param name="Source">The List or Queue to get an item from</param>
    ''' <param name="AddBack">Specifies whether or not to add the source back into the list, applies to Lists only</param>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetItem(ByVal Source As Object, ByVal AddBack As Boolean, Optional ByVal Random As Boolean = False) As Object
        ' Result starts as String.Empty for a List(Of String) and Nothing otherwise, so an empty
        ' string list yields "" rather than Nothing.
        Dim Result As Object = IIf(TypeOf Source Is List(Of String), String.Empty, Nothing)
        Dim Rnd As Integer
        ' Source is late bound, so any object exposing Count, Item, RemoveAt and Add works;
        ' threads sharing the collection must lock on this same instance for the SyncLock to
        ' serialise them.
        SyncLock Source
            Try
                If TypeOf Source Is List(Of String) Then
                    Result = String.Empty
                End If
                If Not Source.Count = 0 Then
                    Rnd = IIf(Random, GetRandom(0, Source.Count), 0)
                    Result = Source.Item(Rnd)
                    Source.RemoveAt(Rnd)
                    ' With AddBack the item moves to the end, giving round-robin order: {a, b, c}
                    ' returns a and leaves {b, c, a}.
                    If AddBack Then
                        Source.Add(Result)
                    End If
                End If
            Catch ex As Exception
                ' Errors are only printed; the caller still gets Result, which may already hold
                ' the item if the failure came after it was read.
                Debug.Print(ex.ToString)
            End Try
        End SyncLock
        Return Result
    End Function

    ''' <summary>
    ''' Parses cookies from a response's headers and adds them to a cookiecontainer
    ''' </summary>
    ''' <param name="Response">The response containing the headers</param>
    ''' <param name="Container">The cookiecontainer to add the cookies to</param>
    Public Sub ProcessCookies(ByVal Response As HttpWebResponse, ByVal Container As List(Of Cookie))
        Dim Pos As Integer = FindKey(Response.Headers, "Set-Cookie")
        ' FindKey serves only as an early exit when no Set-Cookie header exists; header names are
        ' matched case-sensitively here and in the loop.
        If Pos.Equals(-1) Then Exit Sub
        For c As Integer = 0 To Response.Headers.Count - 1
            If Response.Headers.Keys.Item(c).Equals("Set-Cookie") Then
                ' Several Set-Cookie headers come back joined by commas under one key, and an
                ' Expires date also has a comma after its day name. FormatDates removes the
                ' day-name commas first, so the split below breaks only between cookies.
                Dim Cookie As String = FormatDates(Response.Headers.Item(c))
                If Cookie.Contains(",") Then
                    Dim Items() As String = Cookie.Split(CChar(","))
                    For Each item As String In Items
                        Dim iCookie As Cookie = CreateCookie(item)
                        ' A cookie is identified by name plus domain, both compared
                        ' case-sensitively; the path plays no part in the match.
                        Dim index As Integer = Container.FindIndex(Function(fc) fc.Name.Equals(iCookie.Name) AndAlso fc.Domain.Equals(iCookie.Domain))
                        If index.Equals(-1) Then
                            ' A value of "deleted", in any case, marks removal: a new cookie with
                            ' that value is never stored, and a stored one with the same name and
                            ' domain is removed.
                            If Not iCookie.Value.ToLower.Equals("deleted") Then
                                Container.Add(iCookie)
                            End If
                        Else
                            If iCookie.Value.ToLower.Equals("deleted") Then
                                Container.RemoveAt(index)
                            Else
                                ' Only the value is copied onto the stored cookie; its path,
                                ' domain and expiry stay as first recorded.
                                Container.Item(index).Value = iCookie.Value
                            End If
                        End If
                    Next
                Else
                    Dim fCookie As Cookie = CreateCookie(Cookie)
                    Dim fIndex As Integer = Container.FindIndex(Function(fc) fc.Name.Equals(fCookie.Name) AndAlso fc.Domain.Equals(fCookie.Domain))
                    If fIndex.Equals(-1) Then
                        If Not fCookie.Value.ToLower.Equals("deleted") Then
                            Container.Add(fCookie)
                        End If
                    Else
                        If fCookie.Value.ToLower.Equals("deleted") Then
                            Container.RemoveAt(fIndex)
                        Else
                            Container.Item(fIndex).Value = fCookie.Value
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates a cookie from a context string
    ''' </summary>
    ''' <param name="Data">A string containing the cookie data to populate</param>
    ''' <returns>A fully populated cookie object</returns>
    Public Function CreateCookie(ByVal Data As String) As Cookie
        Dim NewCookie As New Cookie
        With NewCookie
            ' The name is the text before the first '='. A string with no '=' makes IndexOf return
            ' -1, so the value below becomes the whole string, the same as the name.
            .Name = Data.Split(CChar("="))(0)
            If Not Data.Contains(";") Then
                .Value = Data.Substring(Data.IndexOf("=") + 1)
            Else
                Dim Parts() As String = Data.Split(CChar(";"))
                .Value = Parts(0).Substring(Parts(0).IndexOf("=") + 1)
                For c As Integer = 1 To Parts.Count - 1
                    ' Attributes without '=', such as HttpOnly, get an empty value; for the rest
                    ' only the text between the first and second '=' is kept. Attributes not
                    ' listed below are ignored.
                    Dim Key As String = If(Parts(c).Contains("="), Parts(c).Split(CChar("="))(0), Parts(c)).Trim
                    Dim Value As String = If(Parts(c).Contains("="), Parts(c).Split(CChar("="))(1), String.Empty).Trim
                    Select Case Key.ToLower
                        Case "expires"
                            ' When parsing fails, TryParse returns DateTime.MinValue, and VB
                            ' copies that ByRef result back into the Expires property, so an
                            ' unreadable date clears any earlier expiry.
                            DateTime.TryParse(Value, .Expires)
                        Case "path"
                            .Path = Value
                        Case "domain"
                            .Domain = Value
                        Case "httponly"
                            .HttpOnly = True
                    End Select
                Next
            End If
        End With
        Return NewCookie
    End Function

    ''' <summary>
    ''' Creates an array of cookie objects from an array of cookie strings
    ''' </summary>
    ''' <param name="Data">An array containing the cookie strings to populate</param>
    ''' <returns>An array of cookie objects</returns>
    Public Function CreateCookie(ByVal Data As String()) As Cookie()
        Dim value As New List(Of Cookie)
        For Each item As String In Data
            value.Add(CreateCookie(item))
        Next
        Return value.ToArray
    End Function

    ''' <summary>
    ''' Creates a 'key=value' string from the specified cookie collection
    ''' </summary>
    ''' <param name="Source">The collection to get the cookie string from</param>
    ''' <returns>A string containing the formatted cookie data</returns>
    Public Function GetCookieString(ByVal Source As IEnumerable(Of Cookie)) As String
        Dim FullString As String = String.Empty
        For Each Item As Cookie In Source
            FullString &= Item.Name & "=" & Item.Value & "; "
        Next
        ' Drops the trailing "; " separator: cookies a=1 and b=2 give "a=1; b=2", and an empty
        ' collection gives an empty string.
        Return If(FullString.EndsWith("; "), FullString.Substring(0, FullString.Length - 2), FullString)
    End Function

    ''' <summary>
    ''' Creates a 'key=value' string from the specified cookie collection; The cookies must be compatible with the url
    ''' </summary>
    ''' <param name="Source">The collection to get the cookie string from</param>
    ''' <param name="Url">The url to compare against</param>
    ''' <returns>A string containing the formatted cookie data</returns>
    Public Function GetCookieString(ByVal Source As IEnumerable(Of Cookie), ByVal Url As String) As String
        Dim FullString As String = String.Empty
        If IsNothing(Source) Then Source = New List(Of Cookie)
        Dim Count As Integer = Source.Count
        ' A null collection gives an empty string, and the Url is parsed only when there is at
        ' least one cookie, so a bad Url throws only in that case.
        If Not Count.Equals(0) Then
            ' Uri(string) throws UriFormatException for a relative or malformed Url.
            Dim URI As New Uri(Url)
            For Each Item As Cookie In Source
                If Item.Domain.ToLower.Trim.Equals(URI.Host.ToLower.Trim) Then
                    ' A cookie with an empty value is sent as its bare name, without '='.
                    FullString &= Item.Name & If(String.IsNullOrEmpty(Item.Value), String.Empty, "=" & Item.Value) & "; "
                ElseIf (Item.Domain.StartsWith(".") AndAlso URI.Host.EndsWith(Item.Domain)) Then
                    FullString &= Item.Name & If(String.IsNullOrEmpty(Item.Value), "", "=" & Item.Value) & "; "
                ElseIf (Item.Domain.StartsWith(".") AndAlso (CountOccurances(URI.Host, ".").Equals(1)) AndAlso Item.Domain.Equals("." & URI.Host)) Then
                    FullString &= Item.Name & IIf(String.IsNullOrEmpty(Item.Value), "", "=" & Item.Value).ToString & "; "
                ElseIf Item.Domain.TrimStart(CChar(".")).Equals(URI.Host) Then
                    FullString &= Item.Name & IIf(String.IsNullOrEmpty(Item.Value), "", "=" & Item.Value).ToString & "; "
                End If
            Next
        End If
        Return If(FullString.EndsWith("; "), FullString.Substring(0, FullString.Length - 2), FullString)
    End Function

    ''' <summary>
    ''' Returns the MD5/MDS hash of the specified string value
    ''' </summary>
    ''' <param name="Value">The string to hash</param>
    ''' <returns>The MD5 hash of the string, or String.Empty if the hashing process fails</returns>
    Public Function MD5(ByVal Value As String) As String
        Dim sBuilder As New StringBuilder
        Try
            Dim bytes() As Byte = Encoding.ASCII.GetBytes(Value)
            ' Encoding.ASCII turns every non-ASCII character into '?', so strings differing only
            ' in such characters give the same hash, and this differs from SHA256 below, which
            ' hashes UTF-8 bytes.
            Dim hash() As Byte = New MD5CryptoServiceProvider().ComputeHash(bytes)
            For c As Integer = 0 To hash.Length - 1
                ' "x2" gives two lowercase hex digits per byte: 32 characters for MD5.
                sBuilder.Append(hash(c).ToString("x2"))
            Next
        Catch ex As Exception
            ' A null Value throws inside the Try and yields an empty string.
            sBuilder.Clear()
        End Try
        Return sBuilder.ToString
    End Function

    ''' <summary>
    ''' Returns the SHA256 hash of the specified string value
    ''' </summary>
    ''' <param name="Value">The string to hash</param>
    ''' <returns>The SHA256 hash of the string, or String.Empty if the hashing process fails</returns>
    Public Function SHA256(ByVal Value As String) As String
        Dim sBuilder As New StringBuilder
        Try
            Dim bytes() As Byte = Encoding.UTF8.GetBytes(Value)
            Dim hash() As Byte = New SHA256CryptoServiceProvider().ComputeHash(bytes)
            For c As Integer = 0 To hash.Length - 1
                ' 64 lowercase hex characters for SHA256's 32 bytes.
                sBuilder.Append(hash(c).ToString("x2"))
            Next
        Catch ex As Exception
            sBuilder.Clear()
        End Try
        Return sBuilder.ToString
    End Function

    ''' <summary>
    ''' Converts a unix timestamp to a DateTime value
    ''' </summary>
    ''' <param name="TimeStamp">The timestamp to convert</param>
    ''' <returns>A DateTime value</returns>
    Public Function DateFromTimeStamp(ByVal TimeStamp As Double) As DateTime
        Dim time As New DateTime(1970, 1, 1, 0, 0, 0, 0)
        ' The result has DateTimeKind.Unspecified; 86400 gives one day after the epoch, and
        ' fractional seconds are kept.
        Return time.AddSeconds(TimeStamp)
    End Function

    ''' <summary>
    ''' Converts a DateTime value to a unix timestamp
    ''' </summary>
    ''' <param name="Value">The value to convert</param>
    ''' <returns>An integer representing the timestamp</returns>
    Public Function TimeStampFromDate(ByVal Value As DateTime) As Long
        Return Convert.ToInt64(Value.Subtract(New DateTime(1970, 1, 1, 0, 0, 0, 0)).TotalSeconds)
    End Function

    ''' <summary>
    ''' Formats 'long' day abbreviations to shorter ones
    ''' </summary>
    ''' <param name="Value">The string containing unformatted date information</param>
    Public Function FormatDates(ByVal Value As String) As String
        ' Removes the comma after a day name so cookie headers can be split on commas. "Monday,"
        ' does not contain "Mon,", so the long forms still match after the short ones. Thursday
        ' becomes "Thurs", unlike the other three-letter forms.
        Return Value.Replace("Mon,", "Mon").Replace("Tue,", "Tue").Replace("Wed,", "Wed") _
        .Replace("Thu,", "Thu").Replace("Fri,", "Fri").Replace("Sat,", "Sat").Replace("Sun,", "Sun") _
        .Replace("Monday,", "Mon").Replace("Tuesday,", "Tue").Replace("Wednesday,", "Wed") _
        .Replace("Thursday,", "Thurs").Replace("Friday,", "Fri").Replace("Saturday,", "Sat").Replace("Sunday,", "Sun")
    End Function

    ''' <summary>
    ''' Removes all occurances of the days of the week full text
    ''' </summary>
    ''' <param name="Value">The text to trim</param>
    ''' <returns>a string containing the trimmed text</returns>
    Public Function TrimDay(ByVal Value As String) As String
        ' Longer names come before their prefixes, so "Monday" is removed whole instead of leaving
        ' "day".
        Dim Days() As String = {"Monday", "Mon", "Tuesday", "Tues", "Tue", "Wednesday", "Wed", "Thursday", "Thurs", "Thur", "Thu", "Friday", "Fri", "Saturday", "Sat", "Sunday", "Sun"}
        For Each d As String In Days
            If Value.ToLower.Contains(d.ToLower) Then
                ' The whole text is lowercased once any day name is found: "Monday 5PM" returns
                ' "5pm", while text with no day name keeps its case.
                Value = Value.ToLower.Replace(d.ToLower, String.Empty).Trim
            End If
        Next
        Return Value
    End Function

    ''' <summary>
    ''' Checks for the Default DateTime
    ''' </summary>
    ''' <param name="Value">The date to check</param>
    Public Function IsBaseDate(ByVal Value As DateTime) As Boolean
        Return Value.ToString(New Globalization.CultureInfo("en-US")).Equals("1/1/0001 12:00:00 AM")
    End Function

    ''' <summary>
    ''' Attempts to resolve an ip address
    ''' </summary>
    ''' <param name="IP">The ip to resolve</param>
    ''' <returns>Returns the host name, or an empty string if it could not be resolved</returns>
    Public Function ResolveIP(ByRef IP As String) As String
        Try
            ' Reverse lookup; any failure, including an unresolvable address, returns an empty
            ' string.
            Return Dns.GetHostEntry(IP).HostName
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Attempts to resolve all host addresses
    ''' </summary>
    ''' <param name="Host">The host to resolve</param>
    ''' <returns>Returns a list containing ipaddress objects or nothing if an exception is thrown</returns>
    Public Function ResolveHost(ByVal Host As String) As IPAddress()
        Try
            Return Dns.GetHostEntry(Host).AddressList
        Catch ex As Exception
            ' Callers must check for Nothing before using the result.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Converts a decimal unsigned number to base36 by encoding it with characters 0-9 and a-z
    ''' </summary>
    ''' <param name="Data">The integer to convert</param>
    ''' <returns>A string value containing the encoded value</returns>
    Public Function Base36Encode(ByVal Data As Long) As String
        Dim CharSet() As Char = "0123456789abcdefghijklmnopqrstuvwxyz".ToCharArray
        Dim Stack As New Stack(Of Char)
        ' Zero gives an empty string because the loop never runs; Data must not be negative, since
        ' Mod would then give a negative index. Example: 1295 = 35*36 + 35 gives "zz".
        Do Until Data.Equals(0)
            Stack.Push(CharSet(Data Mod 36))
            Data = Data \ 36
        Loop
        Return New String(Stack.ToArray)
    End Function

    ''' <summary>
    ''' Converts a Base36 encoded number to decimal
    ''' </summary>
    ''' <param name="Data">The value to decode</param>
    ''' <returns>A long value containing the result</returns>
    Public Function Base36Decode(ByVal Data As String) As Long
        Dim Result As Long = 0
        Dim Pos As Integer = 0
        For Each c As Char In Data.ToLower.Reverse
            ' Input must hold only 0-9 and letters, case ignored; each digit is weighted by 36 to
            ' the power of its position from the right, so "zz" gives 35*36 + 35 = 1295.
            Result += "0123456789abcdefghijklmnopqrstuvwxyz".IndexOf(c) * CType(Math.Pow(36, Pos), Int64)
            Pos += 1
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Returns the content type of the input filename
    ''' </summary>
    ''' <param name="FileExtension">the extention type to test</param>
    ''' <returns>The content type</returns>
    Public Function ContentType(ByVal FileExtension As String) As String
        Dim CTypes As New Dictionary(Of String, String)
        CTypes.Add(".bmp", "image/bmp")
        CTypes.Add(".gif", "image/gif")
        CTypes.Add(".jpeg", "image/jpeg")
        CTypes.Add(".jpg", "image/jpeg")
        CTypes.Add(".png", "image/png")
        CTypes.Add(".tif", "image/tiff")
        CTypes.Add(".tiff", "image/tiff")
        CTypes.Add(".doc", "application/msword")
        CTypes.Add(".docx", "application/vnd.openxmlformats-officedocument.wordprocessingml.document")
        CTypes.Add(".pdf", "application/pdf")
        CTypes.Add(".ppt", "application/vnd.ms-powerpoint")
        CTypes.Add(".pptx", "application/vnd.openxmlformats-officedocument.presentationml.presentation")
        CTypes.Add(".xlsx", "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet")
        CTypes.Add(".xls", "application/vnd.ms-excel")
        CTypes.Add(".csv", "text/csv")
        CTypes.Add(".xml", "text/xml")
        CTypes.Add(".txt", "text/plain")
        CTypes.Add(".zip", "application/zip")
        CTypes.Add(".ogg", "application/ogg")
        CTypes.Add(".mp3", "audio/mpeg")
        CTypes.Add(".wma", "audio/x-ms-wma")
        CTypes.Add(".wav", "audio/x-wav")
        CTypes.Add(".wmv", "video/x-ms-wmv")
        CTypes.Add(".swf", "application/x-shockwave-flash")
        CTypes.Add(".avi", "video/avi")
        CTypes.Add(".mp4", "video/mp4")
        CTypes.Add(".mpeg", "video/mpeg")
        CTypes.Add(".mpg", "video/mpeg")
        CTypes.Add(".qt", "video/quicktime")
        ' Keys carry the leading dot and are lowercase in a case-sensitive dictionary: ".JPG",
        ' "jpg" or any unlisted extension throws KeyNotFoundException. The table is rebuilt on
        ' every call.
        Return CTypes(FileExtension)
    End Function

    ''' <summary>
    ''' Escapes a unicode string to standard text
    ''' </summary>
    ''' <param name="Source">The source to convert</param>
    ''' <returns>A string containing standard characters</returns>
    Public Function EscapeUnicode(ByVal Source As String) As String
        Return Regex.Unescape(Source)
    End Function

    ''' <summary>
    ''' Numeric filesize conversion
    ''' </summary>
    ''' <param name="mySize">the value to convert</param>
    ''' <returns>a string containing the numeric filesize</returns>
    Public Function GetFileSize(ByVal mySize As Integer) As String
        Try
            Select Case mySize
                Case 0 To 1023
                    Return mySize & " bytes"
                Case 1024 To 1048575
                    Return Format((mySize / 1024), "###0.00") & " kb"
                Case 1048576 To 1073741823
                    Return Format((mySize / 1048576), "###0.00") & " mb"
                Case Is > 1073741823
                    Return Format((mySize / 1073741824), "###0.00") & " gb"
                ' Negative sizes fall here and report "0 bytes".
                Case Else
                    Return "0 bytes"
            End Select
        Catch ex As Exception
            Return "0 bytes"
        End Try
    End Function

    ''' <summary>
    ''' Creates the specified directory
    ''' </summary>
    ''' <param name="Path">The path to create</param>
    Public Sub CreateDirectory(Path As String)
        If Not IO.Directory.Exists(Path) Then
            IO.Directory.CreateDirectory(Path)
        End If
    End Sub

    ''' <summary>
    ''' Determines if the file extension is an image
    ''' </summary>
    ''' <param name="File">The filename to test against</param>
    ''' <returns>A boolean value</returns>
    Public Function IsImage(ByVal [File] As String) As Boolean
        Dim Extensions() As String = {".bmp", ".gif", ".jpg", ".png"}
        ' The extension compare ignores case, so "photo.PNG" counts; only these four extensions
        ' are images.
        Return Extensions.Contains(Path.GetExtension([File]).ToLower)
    End Function

    ''' <summary>
    ''' Writes the specified data to file
    ''' </summary>
    ''' <param name="Data">The string to write</param>
    ''' <param name="Path">The file path to write the data to</param>
    Public Sub Dump(Data As String, Path As String)
        ' False overwrites any existing file.
        My.Computer.FileSystem.WriteAllText(Path, Data, False)
    End Sub

    ''' <summary>
    ''' Writes the specified text to file
    ''' </summary>
    ''' <param name="Text">The text to write to file</param>
    ''' <param name="outputFile">The file path</param>
    ''' <param name="Append">If True, appends to the file instead of overwriting it</param>
    Public Sub WriteFile(Text As String, outputFile As String, Append As Boolean)
        Dim success As Boolean = False, attempts As Integer = 0
        ' Returns only after a successful write; a failed write is retried up to nine times, 100 ms
        ' apart, and the tenth failure is thrown to the caller.
        While Not success
            Try
                Using writer As New StreamWriter(outputFile, Append)
                    writer.WriteLine(Text)
                End Using
                success = True
            Catch When attempts < 9
                attempts += 1 : Threading.Thread.Sleep(100)
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Converts the specified image to a Base64 string
    ''' </summary>
    ''' <param name="Image">The image to convert</param>
    ''' <returns>a string containing the resulting data</returns>
    Public Function ImageToBase64(ByVal Image As Image) As String
        Return Convert.ToBase64String(CType(TypeDescriptor.GetConverter(Image).ConvertTo(Image, GetType(Byte())), Byte()))
    End Function

    ''' <summary>
    ''' Converts an image into a byte collection
    ''' </summary>
    ''' <param name="Image">The Image to convert</param>
    ''' <returns>an array of bytes</returns>
    Public Function ImageToBytes(ByVal Image As Image) As Byte()
        Dim Bytes() As Byte = Nothing
        Using Stream As New MemoryStream
            ' RawFormat keeps the image's original encoding, so a JPEG stays JPEG bytes.
            Image.Save(Stream, Image.RawFormat)
            Bytes = Stream.ToArray
            Stream.Close()
        End Using
        Return Bytes
    End Function

    ''' <summary>
    ''' Counts the number of occurances in a line of text
    ''' </summary>
    ''' <param name="Source">The value to search in</param>
    ''' <param name="Search">The value to find</param>
    ''' <param name="CaseSensitive">A boolean value used to determine if the search or replacement is case sensitive</param>
    ''' <returns>an integer value containing the number of occurances</returns>
    Public Function CountOccurances(ByVal Source As String, ByVal Search As String, Optional ByVal CaseSensitive As Boolean = False) As Integer
        ' Count is the number of characters removed, and dividing by Search's length gives
        ' occurrences: "a.b.c" with "." gives (5 - 3) / 1 = 2. Search must not be empty, since
        ' Replace throws on an empty search string. Case is ignored by default.
        Dim Count As Integer = (Source.Length - If(CaseSensitive, Source.Replace(Search, "").Length, Source.ToLower.Replace(Search.ToLower, "").Length))
        Return CInt(Count / Search.Length)
    End Function

    ''' <summary>
    ''' Parses the input value for optimal representation
    ''' </summary>
    ''' <param name="b">A numeric value containing the data to represent</param>
    ''' <returns>A string containing the normalized values and three significant digits</returns>
    Public Function Numeric2Bytes(ByVal b As Double) As String
        Dim abbrevs() As String = {"Bytes", "KB", "MB", "GB", "TB", "PB", "EB", "ZB", "YB"}
        Dim result As String = String.Empty
        ' Scans from the largest unit down and stops at the first power of 1024 that b reaches:
        ' 1536 gives 1.5 in KB, shown as "1.50 KB". Values below 1, including 0, match no unit and
        ' return an empty string.
        For i As Integer = UBound(abbrevs) To 0 Step -1
            If b >= (1024 ^ i) Then
                result = ThreeNonZeroDigits(b / (1024 ^ i)) & " " & abbrevs(i)
                Exit For
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Helper function for Numeric2Bytes function above
    ''' </summary>
    ''' <param name="value">A numeric value to represent</param>
    ''' <returns>a normalized set of numbers</returns>
    Private Function ThreeNonZeroDigits(ByVal value As Double) As String
        ' Keeps about three significant digits: 123.4 gives "123", 12.34 gives "12.3", 1.234 gives
        ' "1.23".
        If value >= 100 Then
            ' No digits after the decimal.
            Return Format(CInt(value))
        ElseIf value >= 10 Then
            ' One digit after the decimal.
            Return Format(value, "0.0")
        Else
            ' Two digits after the decimal.
            Return Format(value, "0.00")
        End If
    End Function

    ''' <summary>
    ''' A wrapper function to get regular expression results without a bunch of boilerplate code
    ''' </summary>
    ''' <param name="Source">The source to get the match from</param>
    ''' <param name="Pattern">The regex pattern to use</param>
    ''' <param name="Options">an optional <see cref="RegexOptions"/> parameter to (default singleline)</param>
    ''' <param name="GroupItem">an optional integer to specify the group to get a value from to (default 1)</param>
    ''' <returns>a string containing the specified group value or an empty string</returns>
    Public Function Match(ByVal Source As String, ByVal Pattern As String, Optional ByVal Options As RegexOptions = RegexOptions.Singleline, Optional ByVal GroupItem As Integer = 1) As String
        ' Singleline is the default so '.' also matches line breaks in page source. A failed
        ' match, or a group number beyond the pattern, yields an empty group, so the result is ""
        ' rather than an exception.
        Return Regex.Match(Source, Pattern, Options).Groups(GroupItem).Value
    End Function

    ''' <summary>
    ''' A wrapper function to get regular expression results without a bunch of boilerplate code
    ''' </summary>
    ''' <param name="Source">The source to get the match from</param>
    ''' <param name="Pattern">The regex pattern to use</param>
    ''' <param name="Start">an integer value specifying where to begin looking for a match within the string</param>
    ''' <param name="Options">an optional <see cref="RegexOptions"/> parameter to (default singleline)</param>
    ''' <param name="GroupItem">an optional integer to specify the group to get a value from to (default 1)</param>
    ''' <returns>a string containing the specified group value or an empty string</returns>
    Public Function Match(ByVal Source As String, ByVal Pattern As String, ByVal Start As Integer, Optional ByVal Options As RegexOptions = RegexOptions.Singleline, Optional ByVal GroupItem As Integer = 1) As String
        Dim iRegex As New Regex(Pattern, Options)
        ' Matching starts at Start, which must lie between 0 and Source's length.
        Dim iMatch As Match = iRegex.Match(Source, Start)
        Return If(iMatch.Success, iMatch.Groups(GroupItem).Value, String.Empty)
    End Function

    ''' <summary>
    ''' Gets a value between the before and after string
    ''' </summary>
    ''' <param name="Source">The text to search in</param>
    ''' <param name="Before">The value that the search should start at</param>
    ''' <param name="After">The value that the search should terminate at</param>
    ''' <param name="Offset">And integer to specify an offset if the before parameter is not the start point</param>
    ''' <returns>A String value containing the data within the before and after values or an empty string if not found</returns>
    Public Function Between(ByVal Source As String, ByVal Before As String, ByVal After As String, ByVal Offset As Integer) As String
        Dim Result As String
        If String.IsNullOrEmpty(Source) Then Return String.Empty
        If Source.Contains(Before) Then
            ' Offset counts from the start of Before, not its end; pass Before's length to skip
            ' it. If After is missing or empty, everything from that point to the end is returned.
            Result = Source.Substring(Source.IndexOf(Before) + Offset)
            If Result.Contains(After) AndAlso Not String.IsNullOrEmpty(After) Then
                Result = Result.Substring(0, Result.IndexOf(After))
            End If
            Return Result
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Finds all occurances of values between the specified before and after parameters
    ''' </summary>
    ''' <param name="Source">The text to search in</param>
    ''' <param name="Before">The value that the search should start at</param>
    ''' <param name="After">The value that the search should terminate at</param>
    ''' <returns>An array containing the results or an empty string if no results</returns>
    Public Function BetweenAll(ByVal Source As String, ByVal Before As String, ByVal After As String) As String()
        Dim allResults As New List(Of String)
        Dim Results As New List(Of String)
        With Results
            ' Before and After are regular expressions, so metacharacters must be escaped. Text
            ' before the first Before is dropped, and if Before never occurs the result is an
            ' empty array. Example: "x[a]y[b]" with "\[" and "\]" gives {"a", "b"}.
            .AddRange(Regex.Split(Source, Before))
            .RemoveAt(0)
            For Each s As String In Results
                allResults.Add(Regex.Split(s, After)(0))
            Next
        End With
        Return allResults.ToArray
    End Function

    ''' <summary>
    ''' Returns the value of the element with the specified id
    ''' </summary>
    ''' <param name="Source">The source to get the value from</param>
    ''' <param name="Element">The elements identity</param>
    ''' <param name="Highlighter">The character used to identify the end of a <paramref name="Source"/> element; default is a double-quote</param>
    ''' <returns>A string containing the result</returns>
    Public Function IdText(ByVal Source As String, ByVal Element As String, Optional ByVal Highlighter As String = """") As String
        Dim ReturnValue As String = String.Empty
        If Not String.IsNullOrEmpty(Source) Then
            Try
                ' Offset 7 is the length of value=" with a one-character Highlighter, so the
                ' result starts just after the quote. It reads the first value attribute after the
                ' id, even one in a later element: for <input id="tok" value="xyz"> it returns
                ' "xyz". Any exception returns an empty string.
                If Source.Contains("id=" & Highlighter & Element & Highlighter) Then ReturnValue = Between(Source.Substring(Source.IndexOf("id=" & Highlighter & Element & Highlighter) + 5), "value=" & Highlighter, Highlighter, 7)
            Catch
            End Try
        End If
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns the value of the element with the specified name
    ''' </summary>
    ''' <param name="Source">The source to get the value from</param>
    ''' <param name="Element">The elements name</param>
    ''' <param name="Highlighter">The character used to identify the end of a <paramref name="Source"/> element; default is a double-quote</param>
    ''' <returns>A string containing the result</returns>
    Public Function NameText(ByVal Source As String, ByVal Element As String, Optional ByVal Highlighter As String = """") As String
        Dim ReturnValue As String = String.Empty
        If Not String.IsNullOrEmpty(Source) Then
            Try
                ' Same scheme as IdText, keyed on name="...".
                If Source.Contains("name=" & Highlighter & Element & Highlighter) Then ReturnValue = Between(Source.Substring(Source.IndexOf("name=" & Highlighter & Element & Highlighter) + 5), "value=" & Highlighter, Highlighter, 7)
            Catch
            End Try
        End If
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns the value of the element with the specified class
    ''' </summary>
    ''' <param name="Source">The source to get the value from</param>
    ''' <param name="Class">The elements class</param>
    ''' <param name="Highlighter">The character used to identify the end of a <paramref name="Source"/> element; default is a double-quote</param>
    ''' <returns>A string containing the result</returns>
    Public Function ClassText(ByVal Source As String, ByVal [Class] As String, Optional ByVal Highlighter As String = """") As String
        Dim ReturnValue As String = String.Empty
        If Not String.IsNullOrEmpty(Source) Then
            Try
                ' Same scheme as IdText, keyed on class="...".
                If Source.Contains("class=" & Highlighter & [Class] & Highlighter) Then ReturnValue = Between(Source.Substring(Source.IndexOf("class=" & Highlighter & [Class] & Highlighter) + 7), "value=" & Highlighter, Highlighter, 7)
            Catch
            End Try
        End If
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns a random sex
    ''' </summary>
    ''' <returns>a string containing a value of m or f</returns>
    Public Function GetSex() As String
        Dim Sexes() As String = {"m", "f"}
        Dim Result As String = "m"
        Randomize()
        ' Randomize seeds only VB's Rnd, not System.Random; a new Random is seeded from the clock,
        ' so calls within the same tick return the same value. Next(0, 2) gives 0 or 1.
        Dim rnd As Integer = New Random().Next(0, 2)
        Result = Sexes(rnd)
        Return Result
    End Function

    ''' <summary>
    ''' Returns a random date
    ''' </summary>
    ''' <returns>A string containing a random DOB</returns>
    Public Function GetDOB() As String
        Dim day As String = String.Empty
        Dim month As String = String.Empty
        Dim year As String = String.Empty
        Randomize()
        day = GetRandom(1, 30)
        month = GetRandom(1, 13)
        year = GetRandom(1980, 2000)
        If IsNumeric(day) Then
            ' Day and month are padded to two digits (7 becomes "07") for a day-month-year string.
            If day.Length = 1 Then
                day = "0" & day
            End If
        End If
        If IsNumeric(month) Then
            If month.Length = 1 Then
                month = "0" & month
            End If
        End If
        Return String.Format("{0}-{1}-{2}", day, month, year)
    End Function

    ''' <summary>
    ''' Creates a random string of letters
    ''' </summary>
    ''' <param name="length">the length of the string to return</param>
    ''' <returns>a string containing random letters</returns>
    Public Function RandomString(ByVal length As Integer) As String
        Dim Builder As New StringBuilder
        Dim Letters() As String = {"a", "b", "c", "d", "e", "f", "g", "h", "i", "j", "k", "l", "m", "n", "o", "p", "q", "r", "s", "t", "u", "v", "w", "x", "y", _
                                 "z", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z"}
        Dim LastIndex As Integer = UBound(Letters)
        For i As Integer = 1 To length
            Builder.Append(Letters(GetRandom(0, LastIndex + 1)))
        Next
        Return Builder.ToString
    End Function

    ''' <summary>
    ''' Parses a string, replaces random characters and returns the result
    ''' </summary>
    ''' <param name="text">The string to parse and replace</param>
    ''' <returns>A string containing the replaced data</returns>
    ''' <remarks>Character matching the regular expression are replaced in the following methods:
    ''' Values within the string between curly brackets (ie: {hi|hey|sup}), will be replaced with a random item from the list.
    ''' And asterisk (*), will be replaced with a random digit.
    ''' And carot (^), will be replaced with a random letter.
    ''' "%date%, %time%, %day%" will be replaced with the appropriate date/time values.</remarks>
    Public Function RandomText(ByVal text As String) As String
        Dim Value As String = text
        Dim m As Match
        Dim i As Integer
        Dim c As String()
        Try
            If String.IsNullOrEmpty(text) Then Return String.Empty
            ' Brace groups are resolved first, so any * or ^ inside the chosen option is filled in
            ' by the steps below. Replace swaps every identical copy of a group for the same
            ' choice. Nested braces are not supported because a group ends at the first '}'.
            For Each m In Regex.Matches(Value, "\{([^\}]*)\}")
                c = m.Groups(1).ToString.Split(CChar("|"))
                Value = Value.Replace(m.ToString(), c(New Random().Next(0, c.Length)))
            Next
            i = 0
            If Value.Contains("*") Then
                ' i is IndexOf plus one, so i = 0 means no '*' remains; each pass fills the
                ' leftmost one with a digit 0-9, so "id**" becomes something like "id47".
                i = Value.IndexOf("*") + 1
                Do Until i = 0
                    Value = Value.Substring(0, i - 1) & GetRandom(0, 10).ToString & Value.Substring(i)
                    i = Value.IndexOf("*") + 1
                Loop
            End If
            If Value.Contains("^") Then
                i = Value.IndexOf("^") + 1
                ' A random letter is never '^', so this loop always ends.
                Do Until i = 0
                    Value = Value.Substring(0, i - 1) & RandomString(1) & Value.Substring(i)
                    i = Value.IndexOf("^") + 1
                Loop
            End If
            If Value.Contains("%date%") Then
                ' Adding 6, the token's length, makes i = 5 mean not found, and i - 6 is the
                ' token's start. The date uses "M-dd-yy" and the time "h:mm tt", both in the
                ' current culture.
                i = Value.IndexOf("%date%") + 6
                Do Until i = 5
                    Value = Value.Substring(0, i - 6) & Now.ToString("M-dd-yy") & Value.Substring(i)
                    i = Value.IndexOf("%date%") + 6
                Loop
            End If
            If Value.Contains("%time%") Then
                i = Value.IndexOf("%time%") + 6
                Do Until i = 5
                    Value = Value.Substring(0, i - 6) & Now.ToString("h:mm tt") & Value.Substring(i)
                    i = Value.IndexOf("%time%") + 6
                Loop
            End If
            If Value.Contains("%day%") Then
                i = Value.IndexOf("%day%") + 5
                Do Until i = 4
                    ' DayOfWeek.ToString gives the enum name, such as "Monday", whatever the
                    ' culture.
                    Value = Value.Substring(0, i - 5) & Today.DayOfWeek.ToString & Value.Substring(i)
                    i = Value.IndexOf("%day%") + 5
                Loop
            End If
            Return Value
        Catch ex As Exception
            ' Any failure returns an empty string rather than the partly processed text.
            Debug.Print(ex.Message)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Checks if a string value can be converted to a valid integer
    ''' </summary>
    ''' <param name="value">The value to check</param>
    ''' <returns>Returns True if the value is an integer, otherwise it returns False</returns>
    Public Function IsInteger(value As String) As Boolean
        If String.IsNullOrEmpty(value) Then Return False
        ' TryParse needs a ByRef target, and the literal 0 gets a temporary. Surrounding
        ' whitespace and a sign are accepted within Int32 range; "1.0" and "3000000000" return
        ' False.
        Return Integer.TryParse(value, 0)
    End Function

    ''' <summary>
    ''' Tests if the input email address is valid
    ''' </summary>
    ''' <param name="emailAddress">The email address to test</param>
    ''' <returns>true if the email address is valid, otherwise it will return false </returns>
    Public Function IsValidEmail(ByVal emailAddress As String) As Boolean
        Dim Pattern As String = "^[a-zA-Z][\w\.-]*[a-zA-Z0-9]@[a-zA-Z0-9][\w\.-]*[a-zA-Z0-9]\.[a-zA-Z][a-zA-Z\.]*[a-zA-Z]$"
        Dim result As Match = Regex.Match(emailAddress, Pattern)
        If result.Success Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A handy function to test if a value can be found using a regular expression pattern
    ''' </summary>
    ''' <param name="Value">The string to search</param>
    ''' <param name="Find">The regular expression to use</param>
    ''' <param name="Options">The Regex options to use</param>
    ''' <returns>true or false</returns>
    Public Function Contains(ByVal Value As String, ByVal Find As String, ByVal Options As RegexOptions) As Boolean
        ' Find is a regular expression, not plain text.
        Return Regex.IsMatch(Value, Find, Options)
    End Function

    ''' <summary>
    ''' Removes all spaces, linefeeds and carriage returns from a string
    ''' </summary>
    ''' <param name="Data">The string to clean</param>
    ''' <returns>A string containing the cleaned text. Empty strings will be returned unchanged.</returns>
    Public Function Minimal(ByVal Data As String) As String
        ' Only CR LF pairs are removed inside the text; a lone CR or LF stays unless it is at an
        ' end, where Trim drops it.
        Return Data.Replace(" ", String.Empty).Replace(ControlChars.NewLine, String.Empty).Trim
    End Function

    ''' <summary>
    ''' Converts a base64 string to an image
    ''' </summary>
    ''' <param name="string">The base64 encoded data</param>
    ''' <returns>An image, if the input was empty then nothing is returned</returns>
    Public Function Base64ToImage(ByVal [String] As String) As Image
        ' The MemoryStream is left open because GDI+ reads from it for the image's lifetime;
        ' invalid Base64 throws FormatException.
        Return If(String.IsNullOrEmpty([String]), Nothing, Image.FromStream(New MemoryStream(Convert.FromBase64String([String]))))
    End Function

    ''' <summary>
    ''' Determines if the input IP is valid
    ''' </summary>
    ''' <param name="IP">The IP to validate</param>
    ''' <returns>a boolean value representing the result</returns>
    Public Function IsValidIP(ByVal IP As String) As Boolean
        Dim pattern As String = "^([1-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])(\.([0-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])){3}$"
        Return Regex.IsMatch(IP, pattern)
    End Function

    ''' <summary>
    ''' Determines if the input string is a valid url
    ''' </summary>
    ''' <param name="Url">The URL to validate</param>
    ''' <returns>True if valid, false if invalid</returns>
    Public Function IsValidUri(ByVal Url As String) As Boolean
        Try
            ' Uri(string) accepts only absolute URIs, so a relative path such as "/watch" returns
            ' False.
            Dim Uri As New Uri(Url)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks if the current url is https
    ''' </summary>
    ''' <param name="Url">The url to test</param>
    ''' <returns>boolean value</returns>
    Public Function IsHttps(ByVal Url As String) As Boolean
        Return Url.StartsWith("https://")
    End Function

End Module
