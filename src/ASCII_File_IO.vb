''' <summary>
''' Reads and writes comma-separated survey point files whose lines hold point number, two
''' coordinates, elevation and comment. ASCII_Open counts the chosen file's lines, sizes dc_array to
''' that count and hands each line to parse_line, which stores only five-field lines and shrinks
''' dc_array for the rest; load_CS_array then merges dc_array into the job's cs_array as
''' import_action says. ASCII_Write proposes a versioned export name, lets ASCII_Export_location
''' confirm or change it, then writes the chosen points to both the versioned file and the
''' unversioned DataCollector file. job.Ascii_io_type decides, on both reading and writing, whether
''' the second column is north or east.
''' </summary>
Module ASCII_File_IO

    ''' <summary>
    ''' Returns True once every line has been parsed; a read or parse error shows the message and
    ''' returns False, and a cancelled dialog empties dc_array and returns False. job.ASCII_full_fn
    ''' is set to the chosen file before reading starts.
    ''' </summary>
    Public Function ASCII_Open() As Boolean
        Dim ofd As OpenFileDialog = New OpenFileDialog()
        ofd.Filter = "Survey files (*.asc)|*.asc|All Files (*.*)|*.*"
        ofd.FileName = ""
        ofd.DefaultExt = ".asc"
        ofd.CheckFileExists = True
        ofd.CheckPathExists = True
        Dim result As System.Windows.Forms.DialogResult = ofd.ShowDialog()
        If result = System.Windows.Forms.DialogResult.OK Then
            Try
                job.ASCII_full_fn = ofd.FileName
                ' The first pass only counts lines, so dc_array can be sized once before any point
                ' is stored.
                Dim fs As System.IO.FileStream = New System.IO.FileStream(ofd.FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                Dim sr As System.IO.StreamReader = New System.IO.StreamReader(fs)
                Dim num_lines As Integer
                While sr.Peek() > -1
                    sr.ReadLine()
                    num_lines += 1
                End While

                ' The counting pass read to the end, so the stream is put back to the start and
                ' the same reader parses from the first line.
                fs.Position = 0

                ' One slot per line to begin with; parse_line gives back a slot for each rejected
                ' line. An empty file gives UBound -1 and the loop below does not run.
                dc_array.UBound = num_lines - 1
                ' The For limit is evaluated once, so every line is parsed even though parse_line
                ' lowers UBound for each rejected line. Each point goes to the slot after those
                ' already stored: the line number less the lines rejected so far.
                For line_number = 0 To dc_array.UBound
                    parse_line(sr.ReadLine(), line_number - (num_lines - 1 - dc_array.UBound))
                Next

                sr.Close()

            Catch Exc As Exception
                MsgBox("Can't open ASCII file" + vbCrLf + Exc.Message)
                Return False
            End Try
        Else
            ' With no points left, a following load_CS_array adds nothing.
            dc_array.UBound = -1
            Return False
        End If

        Return True 'success
    End Function


    ''' <summary>
    ''' A line is stored in dc_array(line_number) only when it has exactly four commas, so a comment
    ''' containing a comma gets the line rejected. Fields are the text between commas, untrimmed.
    ''' </summary>
    Public Sub parse_line(ByVal line As String, ByVal line_number As Integer)
        Dim pos As Integer
        Dim elements(5) As String
        Dim element_type As String

        pos = 0
        Dim field As Integer = 0 'so we can ignore leading commas
        Dim comma As Integer = 0
        While comma <> -1
            comma = line.IndexOf(",", field)
            If comma = -1 Then
                Exit While
            End If
            ' e.g. "12,100.5,200.25,10,peg" yields 12, 100.5, 200.25 and 10 here, with "peg" left
            ' for after the loop.
            elements(pos) = line.Substring(field, comma - field)
            element_type = elements(pos)
            pos += 1
            field = comma + 1

        End While
        If pos = 4 Then 'total length is 5 because index starts at zero 
            elements(pos) = line.Substring(field, (line.Length - field))
            element_type = elements(pos)
            dc_array(line_number).origion = origion_type.datacollector_file
            ' CInt and CDbl throw on non-numeric text, so a header line with four commas ends
            ' ASCII_Open's read with an error message.
            dc_array(line_number).number = CInt(elements(0))
            ' In north_east files the second field is north and the third east; otherwise the two
            ' are swapped.
            If job.Ascii_io_type = e_asciitype.north_east Then
                dc_array(line_number).north = CDbl(elements(1))
                dc_array(line_number).east = CDbl(elements(2))
            Else
                dc_array(line_number).north = CDbl(elements(2))
                dc_array(line_number).east = CDbl(elements(1))
            End If
            dc_array(line_number).elevation = CDbl(elements(3))
            dc_array(line_number).comment = Expand_Tabs(elements(4))
        Else
            ' A rejected line takes no slot, and ASCII_Open uses this drop to place the points
            ' that follow.
            dc_array.UBound -= 1
        End If
    End Sub

    ''' <summary>
    ''' Replaces each tab with spaces up to the next multiple of six columns, measured on the text
    ''' already expanded to its left.
    ''' </summary>
    Private Function Expand_Tabs(ByVal line As String) As String
        'expand TAB to 6 spaces,  unless already expanded
        ' (while this is classic, my guess is that DC ASCII has expanded tabs)

        Dim tab_index As Integer = line.IndexOf(ControlChars.Tab)
        If tab_index = -1 Then Return line

        Dim left As String
        Dim right As String
        Dim fill_in As String
        While tab_index <> -1
            left = line.Substring(0, tab_index)
            fill_in = ""
            right = line.Substring(tab_index + 1, line.Length - tab_index - 1)
            ' This loop takes tab_index modulo 6: a tab at column 8 gets 6 - 2 = 4 spaces so the
            ' next text starts at column 12, and a tab at a multiple of six gets a full 6.
            While tab_index >= 6
                tab_index -= 6
            End While
            Dim replace_tab As Integer = 6 - tab_index
            For i As Integer = 1 To replace_tab
                fill_in = fill_in + " "
            Next
            line = left + fill_in + right
            ' Searching again from the start finds the next tab, since each pass removes exactly
            ' one.
            tab_index = line.IndexOf(ControlChars.Tab)
        End While

        Return line
    End Function

    ''' <summary>
    ''' Takes the name to version from the job's ASCII file, else its CS file, else Unnamed.asc, and
    ''' after the user confirms in ASCII_Export_location writes identical point lines to the
    ''' versioned file and to the DataCollector name.
    ''' </summary>
    Public Sub ASCII_Write()
        Dim point_number As String
        Dim north As String
        Dim east As String
        Dim elevation As String
        Dim comment As String
        Dim line As String
        Dim line_num As Integer
        Dim full_fn As String = job.ASCII_full_fn
        If full_fn.Length = 0 Then
            full_fn = job.CS_full_fn
        End If
        If full_fn.Length = 0 Then
            full_fn = "Unnamed.asc"
        End If
        Dim rootname As String = full_fn.Substring(0, full_fn.Length - 4) 'drop the .asc
        Dim index As Integer
        Dim ver_num As Double

        ' The same version bump as Rename in ASCII_Export_location, so each export from site
        ' ver2.ASC proposes site ver3.ASC.
        If rootname.Contains(" ver") AndAlso IsNumeric(rootname.Substring(rootname.LastIndexOf(" ver") + 4)) Then
            index = rootname.LastIndexOf(" ver")
            ver_num = Val(rootname.Substring(index + 4, rootname.Length - index - 4))
            ver_num += 1
            rootname = full_fn.Substring(0, index)
        ElseIf rootname.Contains("ver") AndAlso IsNumeric(rootname.Substring(rootname.LastIndexOf("ver") + 3)) Then
            index = rootname.LastIndexOf("ver")
            ver_num = Val(rootname.Substring(index + 3, rootname.Length - index - 3))
            ver_num += 1
            rootname = full_fn.Substring(0, index)
        End If

        full_fn = rootname + " ver" + ver_num.ToString + ".ASC"

        ' The dialog reads these shared names on load and may replace them, so the files below use
        ' whatever it leaves.
        proposed_export_name = full_fn
        index = proposed_export_name.LastIndexOf(" ver")
        proposed_export_dc_name = proposed_export_name.Substring(0, index)
        proposed_export_dc_name = proposed_export_dc_name + ".ASC"

        ' Only OK writes files; Cancel returns without touching disk.
        Select Case ASCII_Export_location.ShowDialog()
            Case System.Windows.Forms.DialogResult.Cancel
                Return
            Case System.Windows.Forms.DialogResult.OK

                line_num = FreeFile() 'safest to get our own file handle
                ' Output mode creates the file or overwrites an existing one.
                FileOpen(line_num, proposed_export_name, OpenMode.Output)
                ' Runs before the loops, which export only points whose terrain_points entry is
                ' True.
                calc_terrain_array()

                ' With no Navigate box every terrain point is written; with one, a point must be
                ' both in the box and a terrain point. A closing line naming the filter ends the
                ' file.
                If points_in_box Is Nothing Then
                    For i = 0 To cs_array.UBound
                        If terrain_points(i) Then
                            ' pad right-aligns the fields: 6 characters for the number, 16 for
                            ' each value with seven decimals, e.g. 12.5 becomes "
                            ' 12.5000000".
                            point_number = pad(Str(cs_array(i).number), 6)
                            If job.Ascii_io_type = e_asciitype.north_east Then
                                north = pad(Format(cs_array(i).north, "#.0000000"), 16)
                                east = pad(Format(cs_array(i).east, "#.0000000"), 16)
                            Else
                                ' Otherwise the second column holds the point's east and the third
                                ' its north, which parse_line swaps back on reading, so a file
                                ' reads back as written.
                                east = pad(Format(cs_array(i).north, "#.0000000"), 16)
                                north = pad(Format(cs_array(i).east, "#.0000000"), 16)
                            End If
                            elevation = pad(Format(cs_array(i).elevation, "#.0000000"), 16)
                            comment = cs_array(i).comment
                            line = point_number + "," + north + "," + east + "," + elevation + "," + comment
                            PrintLine(line_num, line)
                        End If
                    Next
                    ' This closing line has no commas, so parse_line rejects it when the file is
                    ' read back.
                    PrintLine(line_num, "All points in file")
                Else
                    For i = 0 To cs_array.UBound
                        If points_in_box(i) And terrain_points(i) Then
                            point_number = pad(Str(cs_array(i).number), 6)
                            If job.Ascii_io_type = e_asciitype.north_east Then
                                north = pad(Format(cs_array(i).north, "#.0000000"), 16)
                                east = pad(Format(cs_array(i).east, "#.0000000"), 16)
                            Else
                                east = pad(Format(cs_array(i).north, "#.0000000"), 16)
                                north = pad(Format(cs_array(i).east, "#.0000000"), 16)
                            End If
                            elevation = pad(Format(cs_array(i).elevation, "#.0000000"), 16)
                            comment = cs_array(i).comment
                            line = point_number + "," + north + "," + east + "," + elevation + "," + comment
                            PrintLine(line_num, line)
                        End If
                    Next
                    PrintLine(line_num, "Points filtered by Terrain and Navigate box")
                End If
                FileClose(line_num)

                ' The second file gets the same lines under the DataCollector name, e.g. site.ASC
                ' beside site ver3.ASC, replacing any earlier file of that name.
                line_num = FreeFile() 'safest to get our own file handle
                FileOpen(line_num, proposed_export_dc_name, OpenMode.Output)

                If points_in_box Is Nothing Then
                    For i = 0 To cs_array.UBound
                        If terrain_points(i) Then
                            point_number = pad(Str(cs_array(i).number), 6)
                            If job.Ascii_io_type = e_asciitype.north_east Then
                                north = pad(Format(cs_array(i).north, "#.0000000"), 16)
                                east = pad(Format(cs_array(i).east, "#.0000000"), 16)
                            Else
                                east = pad(Format(cs_array(i).north, "#.0000000"), 16)
                                north = pad(Format(cs_array(i).east, "#.0000000"), 16)
                            End If
                            elevation = pad(Format(cs_array(i).elevation, "#.0000000"), 16)
                            comment = cs_array(i).comment
                            line = point_number + "," + north + "," + east + "," + elevation + "," + comment
                            PrintLine(line_num, line)
                        End If
                    Next
                    PrintLine(line_num, "All points in file")
                Else
                    For i = 0 To cs_array.UBound
                        If points_in_box(i) And terrain_points(i) Then
                            point_number = pad(Str(cs_array(i).number), 6)
                            If job.Ascii_io_type = e_asciitype.north_east Then
                                north = pad(Format(cs_array(i).north, "#.0000000"), 16)
                                east = pad(Format(cs_array(i).east, "#.0000000"), 16)
                            Else
                                east = pad(Format(cs_array(i).north, "#.0000000"), 16)
                                north = pad(Format(cs_array(i).east, "#.0000000"), 16)
                            End If
                            elevation = pad(Format(cs_array(i).elevation, "#.0000000"), 16)
                            comment = cs_array(i).comment
                            line = point_number + "," + north + "," + east + "," + elevation + "," + comment
                            PrintLine(line_num, line)
                        End If
                    Next
                    PrintLine(line_num, "Points filtered by Terrain and Navigate box")
                End If
                FileClose(line_num)
        End Select

    End Sub

    ''' <summary>
    ''' Left-pads str with spaces to width l; a longer str comes back unchanged because the loop
    ''' does not run for zero or negative padding.
    ''' </summary>
    Private Function pad(ByVal str As String, ByVal l As Integer) As String
        Dim length As Integer = str.Length
        Dim padding As Integer = l - length
        Dim padding_string As String = ""
        For i As Integer = 1 To padding
            padding_string = padding_string + " "
        Next
        Return padding_string + str

    End Function
    ''' <summary>
    ''' Brings the points read into dc_array into the job, as import_action says. A new job takes
    ''' every point; added points whose number the job already uses overwrite the old point, are
    ''' left out, or are renumbered from the next free number.
    ''' </summary>
    Public Sub load_CS_array()
        Dim index As Integer
        Dim number As Integer
        ' When adding is False no matching number is looked for, so every file point is appended.
        Dim adding As Boolean = import_action <> e_import_action.no_old_file And import_action <> e_import_action.close_old_start_new

        ' Renumbered points start past every number in the job and in the file.
        number = job.next_number - 1
        For i As Integer = 0 To cs_array.UBound
            number = Math.Max(number, cs_array(i).number)
        Next
        For i As Integer = 0 To dc_array.UBound
            number = Math.Max(number, dc_array(i).number)
        Next
        ' e.g. next_number 10, job numbers up to 15 and file numbers up to 12 give next_number 16.
        job.next_number = number + 1

        For i As Integer = 0 To dc_array.UBound
            number = dc_array(i).number
            ' index stays -1 unless a job point has the same number; only the first such point is
            ' found.
            index = -1
            If adding Then
                For j As Integer = 0 To cs_array.UBound
                    If cs_array(j).number = number Then
                        index = j
                        Exit For
                    End If
                Next
            End If
            If index <> -1 And import_action = e_import_action.leave_old Then Continue For
            ' The duplicate becomes a new point with the next free number, e.g. a second point 5
            ' becomes 16 in the example above.
            If index <> -1 And import_action = e_import_action.renumber_append Then
                number = job.next_number
                job.next_number += 1
                index = -1
            End If
            ' A match under any other action keeps index, so the file point writes over that job
            ' point in place.
            If index = -1 Then
                cs_array.UBound += 1
                index = cs_array.UBound
            End If
            ' Copied, not shared: the next import refills the same dc_array points.
            cs_array(index).number = number
            cs_array(index).north = dc_array(i).north
            cs_array(index).east = dc_array(i).east
            cs_array(index).elevation = dc_array(i).elevation
            cs_array(index).comment = dc_array(i).comment
            cs_array(index).origion = dc_array(i).origion
        Next

        ' The per-point arrays that exist grow to the new point count, keeping their old entries,
        ' so indexes still line up with cs_array.
        If selected_points IsNot Nothing Then ReDim Preserve selected_points(cs_array.UBound)
        If high_light_points IsNot Nothing Then ReDim Preserve high_light_points(cs_array.UBound)
        If points_in_box IsNot Nothing Then ReDim Preserve points_in_box(cs_array.UBound)
        ' After the merge the bounds are recalculated, the main form reloaded and the job marked
        ' as changed.
        calc_CS_bounds()
        main_form.load_job()
        main_form.load_points()
        file_status = e_file_status.open_dirty
    End Sub

End Module
