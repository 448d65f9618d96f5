''' <summary>
''' Reads the model XML file named by basemodel_xmlfile with a forward-only XmlReader and hands its
''' results back through the shared module fields rather than return values. outmodellistserach
''' gathers every outdoor name, inmodellistserach gathers the indoor names paired with one outdoor
''' name, and basemodelparameter loads the ratings of one outdoor/indoor pair. Each function opens
''' and closes its own reader, so nothing is carried between calls. A return of 1 signals an empty
''' list or incomplete ratings.
''' </summary>
Public Class modeldata
    ''' <summary>
    ''' Walks every element once; a name carried by several Model elements is added once per
    ''' element. Returns 1 when a full read found no usable name, and 0 otherwise.
    ''' </summary>
    Public Function outmodellistserach() As Integer
        Dim xmlfile As String = basemodel_xmlfile
        Dim reader As Xml.XmlReader = Nothing

        ' Like Nothing is true for both Nothing and "", so an unset or empty path skips reading
        ' entirely.
        If Not (xmlfile Like Nothing) Then

            Try
                reader = Xml.XmlReader.Create(xmlfile)

            Catch ex As Exception
                MsgBox("Xml File Read Error!")
                GoTo Ending

            End Try
            ' The list is cleared only after the reader opened, so an unset path or a read error
            ' leaves the previous list in place.
            arrayList_outdoor.Clear()
            While reader.Read

                If reader.NodeType = Xml.XmlNodeType.Element AndAlso reader.LocalName = "Model" Then

                    ' A missing attribute gives Nothing and an empty one gives "", and both leave
                    ' the element out. Its children are no Model, so the loop reads on through them.
                    If Not (reader.GetAttribute("OutDoorName") Like Nothing) Then

                        arrayList_outdoor.Add(reader.GetAttribute("OutDoorName").Trim)

                    End If


                End If

            End While

            reader.Close()

            If arrayList_outdoor.Count = 0 Then
                Return 1
            Else
                Return 0
            End If

        Else : GoTo Ending


        End If
Ending:
    End Function
    ''' <summary>
    ''' Both sides are trimmed before comparing, so " X1" and "X1 " match. Trim of a missing
    ''' OutDoorName gives "", so such a Model matches only a blank outdoormodel.
    ''' </summary>
    Public Function inmodellistserach(ByVal outdoormodel As String) As Integer   '-20110303
        Dim xmlfile As String = basemodel_xmlfile
        Dim reader As Xml.XmlReader = Nothing

        If Not (xmlfile Like Nothing) Then

            Try
                reader = Xml.XmlReader.Create(xmlfile)

            Catch ex As Exception
                MsgBox("Xml File Read Error!")
                GoTo Ending

            End Try
            arrayList_indoor.Clear()
            While reader.Read

                ' AndAlso stops at the first false test, so attributes are read only on Model
                ' elements.
                If reader.NodeType = Xml.XmlNodeType.Element AndAlso reader.LocalName = "Model" AndAlso Trim(reader.GetAttribute("OutDoorName")) = outdoormodel.Trim Then

                    If Not (reader.GetAttribute("InDoorName") Like Nothing) Then

                        arrayList_indoor.Add(reader.GetAttribute("InDoorName").Trim)

                    End If


                End If

            End While

            reader.Close()

            If arrayList_indoor.Count = 0 Then
                Return 1 ' 1 沒有所使用的外機的內機資料 
            Else
                Return 0
            End If

        Else : GoTo Ending


        End If
Ending:
    End Function
    ''' <summary>
    ''' Loads the ratings of the first Model matching both names into the shared fields. Returns 0
    ''' only when all ten figures are nonzero, comptype is nonzero and multi is non-empty; otherwise
    ''' it returns 1, including when no Model matches or the file cannot be read.
    ''' </summary>
    Public Function basemodelparameter(ByVal outdoormodel As String, ByVal indoormodel As String) As Integer
        ' Every output is reset first so no value from an earlier pair survives; 0 and "" double
        ' as "not found" in the final checks.
        coolratedability = 0.0
        coolratedpower = 0.0
        coolhalfability = 0.0
        coolhalfpower = 0.0
        heatratedability = 0.0
        heatratedpower = 0.0
        heathalfability = 0.0
        heathalfpower = 0.0
        heatlowratedability = 0.0
        heatlowratedpower = 0.0
        comptype = 0
        multi = ""

        Dim xmlfile As String = basemodel_xmlfile
        Dim reader As Xml.XmlReader = Nothing

        
        If Not (xmlfile Like Nothing) Then

            Try
                reader = Xml.XmlReader.Create(xmlfile)

            Catch ex As Exception
                MsgBox("Xml File Read Error!")
                GoTo Ending

            End Try
            
            While reader.Read

                If reader.NodeType = Xml.XmlNodeType.Element AndAlso reader.LocalName = "Model" Then
                    ' Only the first matching Model is used, because the inner loop below always
                    ' returns or reaches the end of the document.
                    If (Trim(reader.GetAttribute("OutDoorName")) = outdoormodel.Trim) AndAlso (Trim(reader.GetAttribute("InDoorName")) = indoormodel.Trim) Then


                        ' Reads forward through the matched Model's children and takes Type, Cool
                        ' and Heat from any depth. The next Model start tag ends the loop. If the
                        ' match is the last Model, the loop runs to end of file, the outer Read
                        ' then returns False, and control falls to the check after the outer loop.
                        While reader.Read
                            If reader.NodeType = Xml.XmlNodeType.Element Then
                                Select Case reader.LocalName
                                    Case "Type"

                                        If Not (reader.GetAttribute("Comp") Like Nothing) Then
                                            ' Val reads a period as the decimal point in every
                                            ' culture, and a non-numeric value as 0.
                                            comptype = Val(reader.GetAttribute("Comp"))
                                        End If
                                        If Not (reader.GetAttribute("Multi") Like Nothing) Then
                                            ' A whitespace-only Multi trims to "", which fails the
                                            ' completeness check.
                                            multi = reader.GetAttribute("Multi").Trim
                                        End If
                                        
                                    Case "Cool"
                                        If Not (reader.GetAttribute("NormalCapacity") Like Nothing) Then
                                            coolratedability = Val(reader.GetAttribute("NormalCapacity"))
                                        End If
                                        If Not (reader.GetAttribute("NormalConsumption") Like Nothing) Then
                                            coolratedpower = Val(reader.GetAttribute("NormalConsumption"))

                                        End If
                                        If Not (reader.GetAttribute("InterlevelCapacity") Like Nothing) Then
                                            coolhalfability = Val(reader.GetAttribute("InterlevelCapacity"))
                                        End If
                                        If Not (reader.GetAttribute("InterlevelConsumption") Like Nothing) Then
                                            coolhalfpower = Val(reader.GetAttribute("InterlevelConsumption"))
                                        End If
                                    Case "Heat"
                                        If Not (reader.GetAttribute("NormalCapacity") Like Nothing) Then
                                            heatratedability = Val(reader.GetAttribute("NormalCapacity"))
                                        End If
                                        If Not (reader.GetAttribute("NormalConsumption") Like Nothing) Then
                                            heatratedpower = Val(reader.GetAttribute("NormalConsumption"))
                                        End If
                                        If Not (reader.GetAttribute("InterlevelCapacity") Like Nothing) Then
                                            heathalfability = Val(reader.GetAttribute("InterlevelCapacity"))
                                        End If
                                        If Not (reader.GetAttribute("InterlevelConsumption") Like Nothing) Then
                                            heathalfpower = Val(reader.GetAttribute("InterlevelConsumption"))
                                        End If
                                        If Not (reader.GetAttribute("LowerCapacity") Like Nothing) Then '-20110614 for hHX/HX before comment
                                            heatlowratedability = Val(reader.GetAttribute("LowerCapacity"))
                                        End If
                                        If Not (reader.GetAttribute("LowerConsumption") Like Nothing) Then
                                            heatlowratedpower = Val(reader.GetAttribute("LowerConsumption"))
                                        End If


                                    ' The next Model start tag marks the end of the matched pair's
                                    ' data. The reader is closed here because the Return skips the
                                    ' Close after the outer loop.
                                    Case "Model"
                                        reader.Close()

                                        ' Any single zero fails the pair. For example, a Heat
                                        ' element without LowerCapacity leaves heatlowratedability
                                        ' at 0 and returns 1, while the other loaded values stay
                                        ' in the shared fields.
                                        If coolratedability = 0.0 Or coolratedpower = 0.0 Or coolhalfability = 0.0 Or coolhalfpower = 0.0 Or (heatratedability = 0.0 Or heatratedpower = 0.0 Or heathalfability = 0.0 Or heathalfpower = 0.0 Or heatlowratedability = 0.0 Or heatlowratedpower = 0.0) Or comptype = 0 Or multi = "" Then
                                            Return 1
                                        Else
                                            Return 0
                                        End If

                                End Select


                            End If
                        End While

                    End If


                End If

            End While


            ' Reached when no Model matched, leaving every output at its reset value and so
            ' returning 1, or when the matched Model was the last in the file.
            reader.Close()
            If coolratedability = 0.0 Or coolratedpower = 0.0 Or coolhalfability = 0.0 Or coolhalfpower = 0.0 Or heatratedability = 0.0 Or heatratedpower = 0.0 Or heathalfability = 0.0 Or heathalfpower = 0.0 Or heatlowratedability = 0.0 Or heatlowratedpower = 0.0 Or comptype = 0 Or multi = "" Then
                Return 1
            Else
                Return 0
            End If


        Else : GoTo Ending
        End If
' An unset path or unreadable file ends here with all outputs still at their reset values.
Ending:
        Return 1
    End Function

End Class
