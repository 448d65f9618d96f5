' Reads and writes two XML files that the program shares through its global variables: the project
' list at projecthistoryfile and a per-project settings file passed in as xmlfile. Reads use a
' forward-only XmlReader and fill shared lists, arrays and variables. Writes load the whole file
' into an MSXML DOMDocument, add, replace or remove a Project element, and save the file back.
' Before an edit changes anything, it calls the matching reader to count Projects with the same
' Name. It refuses the edit with 11, 21 or 31 when that count does not suit the action. A change
' replaces child nodes by position, so the child order that the add branch writes is what both the
' change branch and the readers depend on.
Imports MSXML2
Imports System.Xml

''' <summary>
''' The class has no fields of its own. Every method works through the program's shared variables
''' and the file paths it is given, so calls made on different instances read and write the same
''' data.
''' </summary>
Public Class projectinformation
    ''' <summary>
    ''' Fills pj_basicparameterlist with 17 values for each SettingDescription read: indexes 0–10
    ''' are w0–w10, then 11 form2xsize, 12 form2ysize, 13 electricuniprice, 14 co2kgfactor, 15
    ''' currency and 16 tempunit. These positions follow the order in which pjbasicparameterwrite
    ''' sets the attributes. Returns -1 if the reader cannot be created, otherwise 0.
    ''' </summary>
    Public Function pjbasicparameterread() As Integer
        Dim reader As XmlReader = Nothing

        Try
            ' Only the creation of the reader sits inside the Try. Exceptions that Read raises
            ' later on malformed XML are not caught in this method and reach the caller.
            reader = XmlReader.Create(projecthistoryfile)
        Catch ex As Exception
            MsgBox("Projecthistoryfile Read Error! Please Check " & projecthistoryfile & "!!" & vbCrLf)
            Return -1
        End Try

        ' The list is cleared only after the reader exists, so a failed open leaves the previous
        ' values in place for the caller.
        pj_basicparameterlist.Clear()

        While (reader.Read())
            ' The test checks LocalName and the attribute but not NodeType. An end tag carries no
            ' attributes, so GetAttribute returns Nothing there and only the start tag of the
            ' settings Project matches.
            If reader.LocalName = "Project" AndAlso reader.GetAttribute("Setting") = "table" Then

                ' This inner loop never breaks. Once the settings Project is found, it reads to
                ' the end of the document. Every later SettingDescription, even one outside that
                ' Project, appends another 17 entries. The outer loop then ends because Read has
                ' already returned False.
                While reader.Read()

                    If reader.NodeType = Xml.XmlNodeType.Element Then

                        If reader.LocalName = "SettingDescription" Then


                            ' GetAttribute returns Nothing for an absent attribute, so a
                            ' SettingDescription without, for example, tempunit still adds 17
                            ' entries with Nothing at index 16. The later positions stay aligned
                            ' for callers that index the list.
                            pj_basicparameterlist.Add(reader.GetAttribute("w0"))
                            pj_basicparameterlist.Add(reader.GetAttribute("w1"))
                            pj_basicparameterlist.Add(reader.GetAttribute("w2"))
                            pj_basicparameterlist.Add(reader.GetAttribute("w3"))
                            pj_basicparameterlist.Add(reader.GetAttribute("w4"))
                            pj_basicparameterlist.Add(reader.GetAttribute("w5"))
                            pj_basicparameterlist.Add(reader.GetAttribute("w6"))
                            pj_basicparameterlist.Add(reader.GetAttribute("w7"))
                            pj_basicparameterlist.Add(reader.GetAttribute("w8"))
                            pj_basicparameterlist.Add(reader.GetAttribute("w9"))
                            pj_basicparameterlist.Add(reader.GetAttribute("w10"))

                            pj_basicparameterlist.Add(reader.GetAttribute("form2xsize"))
                            pj_basicparameterlist.Add(reader.GetAttribute("form2ysize"))
                            pj_basicparameterlist.Add(reader.GetAttribute("electricuniprice"))
                            pj_basicparameterlist.Add(reader.GetAttribute("co2kgfactor"))
                            pj_basicparameterlist.Add(reader.GetAttribute("currency"))
                            pj_basicparameterlist.Add(reader.GetAttribute("tempunit"))

                        End If


                    End If


                End While
            End If
        End While


        reader.Close()


        Return 0

    End Function
    ''' <summary>
    ''' Rewrites the single SettingDescription under the settings Project. Attributes w0–w10 come
    ''' from list(0) to list(10), so list needs at least 11 items or indexing throws. The other six
    ''' attributes come from shared variables, not from list. Returns -1 without a message if the
    ''' file fails to load, and 0 after saving.
    ''' </summary>
    Public Function pjbasicparameterwrite(ByVal list As ArrayList) As Integer
        Dim xmldoc As New DOMDocument
        Dim datanode As IXMLDOMNode
        Dim datane As IXMLDOMElement
        Dim attr_xmldoc As IXMLDOMAttribute

        ' With async set to False, load finishes parsing before it returns, so its Boolean result
        ' and the tree are ready on the next line. With resolveExternals set to False, external
        ' definitions are not fetched while parsing.
        xmldoc.async = False
        xmldoc.resolveExternals = False

        ' load returns False when the file is missing or cannot be parsed. In that case the method
        ' returns before building anything, and the file is left as it was.
        If xmldoc.load(projecthistoryfile) = False Then

            Return (-1)
        End If

        ' The file must already hold a Project whose Setting attribute is "table". This is the
        ' same node that pjbasicparameterread scans from.
        datanode = xmldoc.selectSingleNode("//Project[@Setting='table']")

        datane = xmldoc.createElement("SettingDescription")      '确定创建的元素名称

        attr_xmldoc = xmldoc.createAttribute("w0")
        ' list(0) becomes w0, and so on up to list(10) as w10. These are the same positions that
        ' pjbasicparameterread gives back in pj_basicparameterlist.
        attr_xmldoc.value = list(0)
        datane.setAttributeNode(attr_xmldoc)

        attr_xmldoc = xmldoc.createAttribute("w1")
        attr_xmldoc.value = list(1)
        datane.setAttributeNode(attr_xmldoc)

        attr_xmldoc = xmldoc.createAttribute("w2")
        attr_xmldoc.value = list(2)
        datane.setAttributeNode(attr_xmldoc)

        attr_xmldoc = xmldoc.createAttribute("w3")
        attr_xmldoc.value = list(3)
        datane.setAttributeNode(attr_xmldoc)

        attr_xmldoc = xmldoc.createAttribute("w4")
        attr_xmldoc.value = list(4)
        datane.setAttributeNode(attr_xmldoc)

        attr_xmldoc = xmldoc.createAttribute("w5")
        attr_xmldoc.value = list(5)
        datane.setAttributeNode(attr_xmldoc)

        attr_xmldoc = xmldoc.createAttribute("w6")
        attr_xmldoc.value = list(6)
        datane.setAttributeNode(attr_xmldoc)

        attr_xmldoc = xmldoc.createAttribute("w7")
        attr_xmldoc.value = list(7)
        datane.setAttributeNode(attr_xmldoc)

        attr_xmldoc = xmldoc.createAttribute("w8")
        attr_xmldoc.value = list(8)
        datane.setAttributeNode(attr_xmldoc)

        attr_xmldoc = xmldoc.createAttribute("w9")
        attr_xmldoc.value = list(9)
        datane.setAttributeNode(attr_xmldoc)

        attr_xmldoc = xmldoc.createAttribute("w10")
        attr_xmldoc.value = list(10)
        datane.setAttributeNode(attr_xmldoc)

        '2019 1 28 add
        attr_xmldoc = xmldoc.createAttribute("form2xsize")
        ' From here on, the values come from the shared form2xsize, form2ysize, electricfee, co2kg
        ' and currency variables. The caller must set those before calling, and list items past
        ' index 10 are ignored.
        attr_xmldoc.value = form2xsize
        datane.setAttributeNode(attr_xmldoc)

        attr_xmldoc = xmldoc.createAttribute("form2ysize")
        attr_xmldoc.value = form2ysize
        datane.setAttributeNode(attr_xmldoc)
        '2019 4 3 add
        '電気料金、二酸化炭素係数の追加
        attr_xmldoc = xmldoc.createAttribute("electricuniprice")
        ' electricfee and co2kg are written with ToString. pjbasicparameterread returns them as
        ' the attribute text at indexes 13 and 14, not as numbers.
        attr_xmldoc.value = electricfee.ToString
        datane.setAttributeNode(attr_xmldoc)
        attr_xmldoc = xmldoc.createAttribute("co2kgfactor")
        attr_xmldoc.value = co2kg.ToString
        datane.setAttributeNode(attr_xmldoc)
        attr_xmldoc = xmldoc.createAttribute("currency")
        attr_xmldoc.value = currency
        datane.setAttributeNode(attr_xmldoc)
        '2019 5 22 add
        '温度単位の追加
        attr_xmldoc = xmldoc.createAttribute("tempunit")
        ' The flag is stored as lowercase "true" or "false". pjbasicparameterread hands this text
        ' back unconverted at index 16.
        If tempunitceliusflag Then
            attr_xmldoc.value = "true"
        Else
            attr_xmldoc.value = "false"
        End If
        datane.setAttributeNode(attr_xmldoc)

        ' Replaces whatever node comes first under the settings Project. preserveWhiteSpace is
        ' left at its default of False, so MSXML drops whitespace-only text on load. That first
        ' child is therefore the existing SettingDescription element, and the new element takes
        ' its place with all of its attributes.
        datanode.replaceChild(datane, datanode.firstChild)

        ' save writes the whole loaded document back over the file, so every other Project is kept
        ' exactly as parsed.
        xmldoc.save(projecthistoryfile)

        Return 0


    End Function

    ''' <summary>
    ''' Rebuilds arrayList_pjlist with one 10-element String row per named Project in file order: 0
    ''' Name, 1 create, 2 edit, 3 Customer, 4 install, 5 commission, 6 Calctype, 7 Remarks, 8
    ''' Incharge, 9 Note text. Returns -1 if the reader cannot be created, otherwise 0.
    ''' </summary>
    Public Function pjxmlfileread() As Integer
        Dim reader As XmlReader = Nothing

        Try
            reader = XmlReader.Create(projecthistoryfile)
        Catch ex As Exception
            MsgBox("Projecthistoryfile Read Error! Please Check " & projecthistoryfile & "!!" & vbCrLf)
            Return -1
        End Try

        ' It runs only after the file opened, so on a read error the earlier rows stay.
        arrayList_pjlist.Clear()

        ' The Do loop exists so that Continue Do can start a new row. After a Note is stored, the
        ' body restarts, a fresh array is made, and the reader resumes right after that Note to
        ' look for the next Project. When Read returns False, all loops fall through to Exit Do.
        Do
            ' A new array is needed for each row because ArrayList.Add stores the array reference.
            ' Reusing one array would make every row show the last project's values. A field whose
            ' attribute is missing becomes Nothing instead of keeping this empty start value.
            Dim str() As String = {"", "", "", "", "", "", "", "", "", ""}

            While reader.Read()

                If reader.NodeType = Xml.XmlNodeType.Element Then

                    ' Like against vbNullString only matches an empty string, and a missing
                    ' attribute counts as empty. Projects with no Name or an empty Name, such as
                    ' one marked only by Setting, are therefore skipped.
                    If reader.LocalName = "Project" AndAlso Not reader.GetAttribute("Name") Like vbNullString Then

                        str(0) = reader.GetAttribute("Name")

                        ' From here the nested loops do not stop at the end of this Project. They
                        ' keep reading until a Note is met. Each Project must therefore hold a
                        ' ProjectDescription with Date, Person and then Note, which is the order
                        ' pjxmlfileedit writes.
                        While reader.Read()

                            If reader.NodeType = Xml.XmlNodeType.Element Then

                                If reader.LocalName = "ProjectDescription" Then

                                    ' Calctype and Remarks are attributes of ProjectDescription
                                    ' itself, so they are taken before the loop below descends
                                    ' into its children.
                                    str(6) = reader.GetAttribute("Calctype")
                                    str(7) = reader.GetAttribute("Remarks")

                                    While reader.Read()
                                        If reader.NodeType = Xml.XmlNodeType.Element Then

                                            Select Case reader.LocalName

                                                ' Date fills indexes 1, 2, 4 and 5. Index 3 belongs
                                                ' to Person's Customer, so the row order does not
                                                ' follow the attribute order in the file.
                                                Case "Date"
                                                    str(1) = reader.GetAttribute("create")
                                                    str(2) = reader.GetAttribute("edit")
                                                    str(4) = reader.GetAttribute("install")
                                                    str(5) = reader.GetAttribute("commission")

                                                Case "Person"
                                                    str(3) = reader.GetAttribute("Customer")
                                                    str(8) = reader.GetAttribute("Incharge")

                                                Case "Note"
                                                    ' ReadElementString returns the Note's text and
                                                    ' leaves the reader after its end tag. The next Read
                                                    ' therefore continues with the following node and
                                                    ' does not re-enter the Note.
                                                    str(9) = reader.ReadElementString

                                                    'add temp
                                                    arrayList_pjlist.Add(str)
                                                    ' A row is added only at this point, once its Note
                                                    ' has been read. Continue Do then restarts the body
                                                    ' with a fresh array while the reader keeps its
                                                    ' position.
                                                    Continue Do

                                            End Select


                                        End If

                                    End While
                                End If
                            End If


                        End While


                    End If


                End If
            End While

            ' This is reached only after Read has returned False at the end of the document, which
            ' ends the three nested loops.
            Exit Do
        Loop


        reader.Close()



        Return 0

    End Function

    ''searching all the xml by project name
    Public Function pjxmlfilereadonenode(ByVal pjname As String) As Integer
        ' Runs the same scan as pjxmlfileread but keeps only Projects whose Name equals pjname.
        ' Their rows go to arrayList_pjlist_onenode, and projectnamecount records how many
        ' matched. The return is -3 if the reader cannot be created, -2 for more than one match,
        ' -1 for none and 0 for exactly one. pjxmlfileedit uses these codes to allow or refuse an
        ' action.
        Dim reader As XmlReader = Nothing
        Dim projectnamecount As Integer

        projectnamecount = 0

        Try
            reader = XmlReader.Create(projecthistoryfile)
        Catch ex As Exception
            MsgBox("Projecthistoryfile Read Error! Please Check " & projecthistoryfile & "!!" & vbCrLf)
            Return -3
        End Try

        ' The list is cleared only after a successful open. Because pjxmlfileedit calls this
        ' method, every edit also refreshes arrayList_pjlist_onenode as a side effect.
        arrayList_pjlist_onenode.Clear()

        Do
            Dim str() As String = {"", "", "", "", "", "", "", "", "", ""}

            While reader.Read()

                If reader.NodeType = Xml.XmlNodeType.Element Then

                    ' The count rises only in this outer loop. After one match's Note, Continue Do
                    ' resumes the scan, so a second Project with the same name is also counted and
                    ' turns the result into -2.
                    If reader.LocalName = "Project" AndAlso reader.GetAttribute("Name") = pjname Then

                        ' str(0) takes pjname rather than the attribute text. The two are equal
                        ' because the test above just matched them.
                        str(0) = pjname
                        projectnamecount = projectnamecount + 1

                        While reader.Read()

                            If reader.NodeType = Xml.XmlNodeType.Element Then

                                If reader.LocalName = "ProjectDescription" Then

                                    str(6) = reader.GetAttribute("Calctype")
                                    str(7) = reader.GetAttribute("Remarks")

                                    While reader.Read()
                                        If reader.NodeType = Xml.XmlNodeType.Element Then

                                            Select Case reader.LocalName

                                                Case "Date"
                                                    str(1) = reader.GetAttribute("create")
                                                    str(2) = reader.GetAttribute("edit")
                                                    str(4) = reader.GetAttribute("install")
                                                    str(5) = reader.GetAttribute("commission")

                                                Case "Person"
                                                    str(3) = reader.GetAttribute("Customer")
                                                    str(8) = reader.GetAttribute("Incharge")

                                                Case "Note"
                                                    ' As in pjxmlfileread, the Note text completes the
                                                    ' row, and the reader moves past the Note's end tag.
                                                    str(9) = reader.ReadElementString

                                                    'add temp
                                                    arrayList_pjlist_onenode.Add(str)
                                                    Continue Do

                                            End Select


                                        End If

                                    End While
                                End If
                            End If


                        End While


                    End If


                End If
            End While

            Exit Do
        Loop


        reader.Close()

        ' For example, two Projects named "A" give a count of 2 and return -2. No match returns
        ' -1, and a single match returns 0.
        If projectnamecount > 1 Then
            Return -2

        ElseIf projectnamecount = 0 Then

            Return -1
        ElseIf projectnamecount = 1 Then

            Return 0
        End If

        Return 0

    End Function

    'add, modify or delete project information
    Public Function pjxmlfileedit(ByVal pjname As String, ByVal action As Integer) As Integer


        '        action=1 - Newinfo
        '        action=2 - Changeinfo
        '        action=3 - Deleteinfo


        Dim datanode As IXMLDOMNode
        ' pjxmlfileedit applies action 1 (add), 2 (change) or 3 (delete) to the Project named
        ' pjname. It writes from the shared calculationmode, caldescription, createdate, editdate,
        ' installdate, commissioningdate, customername, personincharge and remark variables. It
        ' returns -1 if the load fails, 11, 21 or 31 when the name check refuses the action, 1, 2
        ' or 3 after saving, and 0 without saving for any other action value.
        Dim datane1 As IXMLDOMElement
        Dim datane4 As IXMLDOMElement

        Dim attr_xmldoc As IXMLDOMAttribute

        Dim xmldoc As New DOMDocument

        ' The load is synchronous, as in pjbasicparameterwrite, so the check below sees the
        ' finished parse before anything is modified.
        xmldoc.async = False
        xmldoc.resolveExternals = False

        If xmldoc.load(projecthistoryfile) = False Then

            MsgBox("Projecthistoryfile Read Error! Please Check " & projecthistoryfile & "!!" & vbCrLf)
            Return (-1)
        End If

        Dim x As Integer
        ' The count comes from a second, separate read of the same file through XmlReader, which
        ' also refills arrayList_pjlist_onenode. A -3 from that read matches none of the accepted
        ' values below, so it is refused like any other mismatch.
        x = pjxmlfilereadonenode(pjname)

        Select Case action

            Case 1 'Newinfo
                ' Add requires that no Project has this name, so x must be -1. An existing name
                ' (0), duplicates (-2) or an unreadable file (-3) return 11 before any change.
                If x <> -1 Then
                    Return 11

                End If

            Case 2 'Changeinfo
                ' Change needs exactly one matching Project, so x must be 0. No match or
                ' duplicates return 21 with the file untouched.
                If x <> 0 Then
                    Return 21

                End If

            Case 3 'Delete
                ' Delete also needs exactly one match. Anything else returns 31 without removing
                ' nodes.
                If x <> 0 Then
                    Return 31

                End If

        End Select

        ''selecctNodes would be delete here, selectedSingleNode would be replace the original

        If action = 3 Then

            ' selectNodes returns every Project with this Name anywhere in the document, and the
            ' guard has already ensured there is exactly one. The name goes through xpathliteral
            ' before it is spliced into the expression.
            Dim sourcenodes As IXMLDOMNodeList = xmldoc.selectNodes("//Project[@Name=" & xpathliteral(pjname) & "]")

            For Each sourcenode In sourcenodes

                ' removeChild is called on the root element, so it only removes a Project that is
                ' a direct child of the root. That is where the add branch places new Projects.
                xmldoc.documentElement.removeChild(sourcenode)
                ' DoEvents lets the application process pending window messages between removals.
                Application.DoEvents()
            Next

            ' Saving rewrites the whole file from the loaded tree without the removed Project,
            ' then returns 3.
            xmldoc.save(projecthistoryfile)

            Return 3
        ElseIf action = 1 Then

            ' A new Project is appended at the end of ArrayOfProject. It therefore comes last in
            ' file order and last in the rows built by pjxmlfileread.
            datanode = xmldoc.selectSingleNode("//ArrayOfProject")

            Dim doc_pj As IXMLDOMElement, doc_test2 As IXMLDOMElement

            doc_pj = xmldoc.createElement("Project")
            attr_xmldoc = xmldoc.createAttribute("Name")
            attr_xmldoc.value = pjname
            doc_pj.setAttributeNode(attr_xmldoc)
            ' These carriage-return-and-space text nodes only lay out the saved file. On the next
            ' load, MSXML's default preserveWhiteSpace of False drops them, so they never count as
            ' children when the change branch looks up firstChild.
            Dim doc_test As Object = xmldoc.createTextNode(vbCr & "  ")
            datanode.appendChild(doc_test)
            datanode.appendChild(doc_pj)

            ' ProjectDescription carries Calctype and Remarks as attributes and becomes the
            ' Project's only element child. Date, Person and Note are nested inside it, which is
            ' the shape the readers walk.
            doc_test2 = xmldoc.createElement("ProjectDescription")
            attr_xmldoc = xmldoc.createAttribute("Calctype")
            attr_xmldoc.value = calculationmode
            doc_test2.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("Remarks")
            attr_xmldoc.value = caldescription
            doc_test2.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "     ")
            doc_pj.appendChild(doc_test)
            doc_pj.appendChild(doc_test2)

            ' Date, Person and Note are appended in this order. Note must stay last because
            ' pjxmlfileread and pjxmlfilereadonenode add a row only when they reach a Note.
            datane1 = xmldoc.createElement("Date")
            attr_xmldoc = xmldoc.createAttribute("create")
            attr_xmldoc.value = createdate
            datane1.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("edit")
            attr_xmldoc.value = editdate
            datane1.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("install")
            attr_xmldoc.value = installdate
            datane1.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("commission")
            attr_xmldoc.value = commissioningdate
            datane1.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "          ")
            doc_test2.appendChild(doc_test)
            doc_test2.appendChild(datane1)

            Dim doc_test1 As IXMLDOMElement
            doc_test1 = xmldoc.createElement("Person")
            attr_xmldoc = xmldoc.createAttribute("Customer")
            attr_xmldoc.value = customername
            doc_test1.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("Incharge")
            attr_xmldoc.value = personincharge
            doc_test1.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "          ")
            doc_test2.appendChild(doc_test)
            doc_test2.appendChild(doc_test1)


            datane4 = xmldoc.createElement("Note")
            ' remark becomes the text content of Note. Both readers return that text through
            ' ReadElementString.
            datane4.text = remark
            doc_test = xmldoc.createTextNode(vbCr & "          ")
            doc_test2.appendChild(doc_test)
            doc_test2.appendChild(datane4)

            xmldoc.save(projecthistoryfile)

            Return 1

        ElseIf action = 2 Then

            ' Finds the one Project with this name, since the guard above has ensured exactly one
            ' exists.
            datanode = xmldoc.selectSingleNode("//Project[@Name=" & xpathliteral(pjname) & "]")


            Dim doc_test2 As IXMLDOMElement

            ' A complete new ProjectDescription with all three children is built. The whole
            ' description is swapped in one step rather than attribute by attribute.
            doc_test2 = xmldoc.createElement("ProjectDescription")
            attr_xmldoc = xmldoc.createAttribute("Calctype")
            attr_xmldoc.value = calculationmode
            doc_test2.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("Remarks")
            attr_xmldoc.value = caldescription
            doc_test2.setAttributeNode(attr_xmldoc)

            datane1 = xmldoc.createElement("Date")
            attr_xmldoc = xmldoc.createAttribute("create")
            attr_xmldoc.value = createdate
            datane1.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("edit")
            attr_xmldoc.value = editdate
            datane1.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("install")
            attr_xmldoc.value = installdate
            datane1.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("commission")
            attr_xmldoc.value = commissioningdate
            datane1.setAttributeNode(attr_xmldoc)
            Dim doc_test As Object = xmldoc.createTextNode(vbCr & "          ")
            doc_test2.appendChild(doc_test)
            doc_test2.appendChild(datane1)

            Dim doc_test1 As IXMLDOMElement
            doc_test1 = xmldoc.createElement("Person")
            attr_xmldoc = xmldoc.createAttribute("Customer")
            attr_xmldoc.value = customername
            doc_test1.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("Incharge")
            attr_xmldoc.value = personincharge
            doc_test1.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "          ")
            doc_test2.appendChild(doc_test)
            doc_test2.appendChild(doc_test1)


            datane4 = xmldoc.createElement("Note")
            datane4.text = remark
            doc_test = xmldoc.createTextNode(vbCr & "          ")
            doc_test2.appendChild(doc_test)
            doc_test2.appendChild(datane4)

            ' Replaces the Project's first child. After a load that drops whitespace-only text,
            ' that child is its ProjectDescription, the only child the add branch gives a Project.
            ' The Name attribute on the Project itself stays as it was.
            datanode.replaceChild(doc_test2, datanode.firstChild)

            xmldoc.save(projecthistoryfile)

            Return 2

        End If


        ' This is reached only for action values other than 1, 2 and 3, after the file has been
        ' loaded but without saving anything.
        Return 0

    End Function


    'read project setting data
    Public Function pjxmlsetdataread(ByVal xmlfile As String, ByVal name As String, ByVal nodecheckflag As Boolean) As Integer


        ' pjxmlsetdataread finds Projects named name in xmlfile. Unless nodecheckflag is True, it
        ' loads that project's settings into the shared variables and tables. With nodecheckflag
        ' True, it only counts matches and leaves all shared data untouched. Without Preserve,
        ' ReDim resets the tables to default values before loading: the two schedules are 24 hours
        ' by 7 days, and extable3 is 9 rows by 24 columns.
        If nodecheckflag = False Then

            ReDim scheduletable_heat(23, 6) 'complement(add)
            ReDim scheduletable_cool(23, 6) 'complement(add)
            ReDim extable3(8, 23) 'complement(add)

        End If

        Dim projectnamecount As Integer
        projectnamecount = 0


        Dim i As Integer
        Dim j As Integer
        Dim k As Integer


        Dim reader As XmlReader = Nothing

        Try
            ' A failure to create the reader shows the settings file path and returns -3, which no
            ' caller's success check accepts.
            reader = XmlReader.Create(xmlfile)
        Catch ex As Exception
            MsgBox("Projectsettingdatafile Read Error! Please Check " & xmlfile & "!!" & vbCrLf)
            Return -3
        End Try

        ' k is the next extable3 row to fill. It advances only for Datagrid1 rows that are read,
        ' and it is set once here, so it is not reset between matching Projects.
        k = 0

        While (reader.Read())
            ' Unlike the readers of the project list, this test also checks NodeType, so only the
            ' start tag of a matching Project counts.
            If reader.NodeType = Xml.XmlNodeType.Element AndAlso reader.LocalName = "Project" AndAlso reader.GetAttribute("Name") = name Then


                ' The count rises for every matching Project whether or not nodecheckflag is set.
                ' This is what lets pjxmlsetdatawrite check a name without loading data.
                projectnamecount = projectnamecount + 1


                If nodecheckflag = False Then

                    ' This inner loop does not stop at the Project's end tag. Only Initialcost
                    ' ends it, so each Project must close with an Initialcost child, as
                    ' pjxmlsetdatawrite writes it. Otherwise elements of the following Projects
                    ' would be read into the same variables.
                    While reader.Read()

                        If reader.NodeType = Xml.XmlNodeType.Element Then

                            Select Case reader.LocalName

                                Case "Basic"

                                    ' Each attribute's text is assigned directly to its shared
                                    ' variable. tempcelius holds the lowercase "true" or "false"
                                    ' that pjxmlsetdatawrite writes from tempunitceliusflag.
                                    electricfee = reader.GetAttribute("electriccost") 'add
                                    co2kg = reader.GetAttribute("co2") 'add
                                    currency = reader.GetAttribute("currency") 'add
                                    tempunitceliusflag = reader.GetAttribute("tempcelius") 'add

                                Case "Place"
                                    selectedcountry = reader.GetAttribute("country") 'add
                                    selectedcity = reader.GetAttribute("area") 'add

                                Case "Building"
                                    buildingtype = reader.GetAttribute("type") 'add
                                    ' tempfl, tempfca and loadratio are read only for this
                                    ' building type. For any other type, Tfl, Tfca and Rtio keep
                                    ' whatever values they already had.
                                    If buildingtype = "EvercoolRoom" Then

                                        ' Val takes the leading number of the text and gives 0 for
                                        ' a missing attribute. The writer fills these attributes
                                        ' from Tflxml and Tfcaxml, while this read stores them in
                                        ' Tfl and Tfca.
                                        Tfl = Val(reader.GetAttribute("tempfl"))
                                        Tfca = Val(reader.GetAttribute("tempfca"))
                                        Rtio = reader.GetAttribute("loadratio") 'add

                                    End If

                                Case "Load"
                                    setload = reader.GetAttribute("value")

                                Case "Coolstart"
                                    startcool = reader.GetAttribute("temp")

                                Case "Cooldate"
                                    ' Val turns each month and day into a number. sm1, sd1, em1
                                    ' and ed1 give the first period in the _c variables, and sm2,
                                    ' sd2, em2 and ed2 give the second in the _c1 variables.
                                    startmonth_c = Val(reader.GetAttribute("sm1"))
                                    startday_c = Val(reader.GetAttribute("sd1"))
                                    endmonth_c = Val(reader.GetAttribute("em1"))
                                    endday_c = Val(reader.GetAttribute("ed1"))
                                    startmonth_c1 = Val(reader.GetAttribute("sm2"))
                                    startday_c1 = Val(reader.GetAttribute("sd2"))
                                    endmonth_c1 = Val(reader.GetAttribute("em2"))
                                    endday_c1 = Val(reader.GetAttribute("ed2"))

                                Case "Coolweek"

                                    ' The wrapper Coolweek element that pjxmlsetdatawrite writes
                                    ' has no day attribute but shares its name with its 168
                                    ' entries. This test is true only when day is present and
                                    ' non-empty, so it skips the wrapper and handles only the
                                    ' entries.
                                    If reader.GetAttribute("day") <> vbNullString Then

                                        i = Val(reader.GetAttribute("day"))
                                        j = reader.GetAttribute("hour")
                                        ' The table is indexed as (hour, day). An entry with day
                                        ' "2", hour "13" and status "true" sets cell (13, 2) of
                                        ' scheduletable_cool. day goes through Val, while hour is
                                        ' converted on assignment.
                                        scheduletable_cool(j, i) = reader.GetAttribute("status") 'add

                                    End If

                                Case "Heatstart"
                                    startheat = reader.GetAttribute("temp")

                                Case "Heatdate"
                                    startmonth_h = Val(reader.GetAttribute("sm1"))
                                    startday_h = Val(reader.GetAttribute("sd1"))
                                    endmonth_h = Val(reader.GetAttribute("em1"))
                                    endday_h = Val(reader.GetAttribute("ed1"))
                                    startmonth_h1 = Val(reader.GetAttribute("sm2"))
                                    startday_h1 = Val(reader.GetAttribute("sd2"))
                                    endmonth_h1 = Val(reader.GetAttribute("em2"))
                                    endday_h1 = Val(reader.GetAttribute("ed2"))

                                Case "Heatweek"

                                    ' The same wrapper-skipping test and (hour, day) indexing
                                    ' apply to the heating table.
                                    If reader.GetAttribute("day") <> vbNullString Then

                                        i = Val(reader.GetAttribute("day"))
                                        j = reader.GetAttribute("hour")
                                        scheduletable_heat(j, i) = reader.GetAttribute("status") 'add

                                    End If

                                Case "Datagrid1"

                                    ' Rows are placed by reading order, not by any index in the
                                    ' file. Each entry with a non-empty c0 fills row k and moves k
                                    ' on. A row whose c0 is empty is skipped, and the rows after
                                    ' it shift up by one. The wrapper Datagrid1 has no c0 and is
                                    ' skipped by the same test.
                                    If reader.GetAttribute("c0") <> vbNullString Then

                                        ' The ReDim above gives rows 0 to 8. That matches the nine
                                        ' rows pjxmlsetdatawrite writes when extable3 has that
                                        ' size.
                                        extable3(k, 0) = reader.GetAttribute("c0") 'add
                                        extable3(k, 1) = reader.GetAttribute("c1") 'add
                                        extable3(k, 2) = reader.GetAttribute("c2") 'add
                                        extable3(k, 3) = reader.GetAttribute("c3") 'add
                                        extable3(k, 4) = reader.GetAttribute("c4") 'add
                                        extable3(k, 5) = reader.GetAttribute("c5") 'add
                                        extable3(k, 6) = reader.GetAttribute("c6") 'add
                                        extable3(k, 7) = reader.GetAttribute("c7") 'add
                                        extable3(k, 8) = reader.GetAttribute("c8") 'add
                                        extable3(k, 9) = reader.GetAttribute("c9") 'add
                                        extable3(k, 10) = reader.GetAttribute("c10") 'add
                                        extable3(k, 11) = reader.GetAttribute("c11") 'add
                                        extable3(k, 12) = reader.GetAttribute("c12") 'add
                                        extable3(k, 13) = reader.GetAttribute("c13") 'add
                                        extable3(k, 14) = reader.GetAttribute("c14") 'add
                                        extable3(k, 15) = reader.GetAttribute("c15") 'add
                                        extable3(k, 16) = reader.GetAttribute("c16") 'add
                                        extable3(k, 17) = reader.GetAttribute("c17") 'add
                                        extable3(k, 18) = reader.GetAttribute("c18") 'add
                                        extable3(k, 19) = reader.GetAttribute("c19") 'add
                                        extable3(k, 20) = reader.GetAttribute("c20") 'add
                                        extable3(k, 21) = reader.GetAttribute("c21") 'add
                                        extable3(k, 22) = reader.GetAttribute("c22") 'add
                                        extable3(k, 23) = reader.GetAttribute("c23") 'add
                                        k = k + 1

                                    End If

                                Case "Initialcost"
                                    ' A missing or empty value falls back to 0, so each of the
                                    ' three initialcost entries is set on every read, even when
                                    ' the file lacks these attributes.
                                    If reader.GetAttribute("value0") <> vbNullString Then

                                        initialcost(0) = reader.GetAttribute("value0")

                                    Else
                                        initialcost(0) = 0

                                    End If


                                    If reader.GetAttribute("value1") <> vbNullString Then

                                        initialcost(1) = reader.GetAttribute("value1")

                                    Else
                                        initialcost(1) = 0

                                    End If

                                    If reader.GetAttribute("value2") <> vbNullString Then

                                        initialcost(2) = reader.GetAttribute("value2")

                                    Else
                                        initialcost(2) = 0

                                    End If

                                    ' Exit While leaves only the inner loop and returns to the
                                    ' outer scan. Further Projects with the same name are still
                                    ' counted, and with nodecheckflag False they are read over the
                                    ' values just loaded.
                                    Exit While
                            End Select


                        End If


                    End While
                End If
            End If
        End While


        reader.Close()

        '-2:存在多个名称一样的节点
        '-1:不存在想要取得的节点
        '0:存在1个想要取得的节点


        If projectnamecount > 1 Then
            Return -2

        ElseIf projectnamecount = 0 Then

            Return -1
        ElseIf projectnamecount = 1 Then

            Return 0
        End If

        Return 0

    End Function

    'prj data write
    Public Function pjxmlsetdatawrite(ByVal xmlfile As String, ByVal name As String, ByVal action As Integer) As Integer


        '        action=1 - Newinfo
        '        action=2 - Changeinfo
        '        action=3 - Deleteinfo


        Dim datanode As IXMLDOMNode
        ' pjxmlsetdatawrite adds (action 1), rewrites (action 2) or deletes (action 3) the Project
        ' named name in xmlfile, taking every value from the shared settings variables and tables.
        ' It returns -1 on a failed load, 11, 21 or 31 when the count refuses the action, 1, 2 or
        ' 3 after saving, and 0 for other actions. Children are written in the order Basic, Place,
        ' Building, Load, Coolstart, Cooldate, Coolweek, Heatstart, Heatdate, Heatweek, Datagrid1,
        ' Initialcost.
        Dim basicdatane As IXMLDOMElement
        Dim coolstartdatane, cooldatedatane, coolweekdatane As IXMLDOMElement
        Dim heatstartdatane, heatdatedatane, heatweekdatane, ex1coolweekdatane, ex1heatweekdatane As IXMLDOMElement

        Dim datagrid1datane As IXMLDOMElement

        Dim buidlingtypedatane, placedatane As IXMLDOMElement

        Dim loaddatane As IXMLDOMElement

        Dim initialcostdatane As IXMLDOMElement
        Dim attr_xmldoc As IXMLDOMAttribute

        Dim i As Integer
        Dim j As Integer

        Dim xmldoc As New DOMDocument

        ' The load is synchronous, so the Boolean result below reflects the finished parse before
        ' any node is touched.
        xmldoc.async = False
        xmldoc.resolveExternals = False

        If xmldoc.load(xmlfile) = False Then

            MsgBox("Projecsetdatafile Read Error! Please Check " & xmlfile & "!!" & vbCrLf)
            Return (-1)
        End If

        Dim x As Integer
        ' Passing True makes pjxmlsetdataread only count Projects with this name. The shared
        ' tables about to be written are therefore not reset or reloaded by the check. A -3 from
        ' that read is refused like any other mismatch.
        x = pjxmlsetdataread(xmlfile, name, True)

        Select Case action

            Case 1 'Newinfo
                ' Add requires the name to be absent, so x must be -1. Otherwise 11 is returned
                ' and nothing is saved.
                If x <> -1 Then
                    Return 11

                End If

            Case 2 'Changeinfo
                ' Change requires exactly one Project with this name. Anything else returns 21
                ' before the file is modified.
                If x <> 0 Then
                    Return 21

                End If

            Case 3 'Delete
                ' Delete also requires exactly one match. Anything else returns 31.
                If x <> 0 Then
                    Return 31

                End If

        End Select

        ''selecctNodes would be delete here, selectedSingleNode would be replace the original

        If action = 3 Then

            ' This works the same way as the delete in pjxmlfileedit: every Project with this Name
            ' is selected, and each one is removed from the root element before the file is saved.
            Dim sourcenodes As IXMLDOMNodeList = xmldoc.selectNodes("//Project[@Name=" & xpathliteral(name) & "]")

            For Each sourcenode In sourcenodes

                xmldoc.documentElement.removeChild(sourcenode)
                Application.DoEvents()
            Next

            xmldoc.save(xmlfile)

            Return 3
        ElseIf action = 1 Then

            ' The new Project is appended at the end of the root ArrayOfProject, after all
            ' existing Projects.
            datanode = xmldoc.selectSingleNode("//ArrayOfProject")

            Dim doc_pj As IXMLDOMElement
            Dim doc_test3 As IXMLDOMElement

            doc_pj = xmldoc.createElement("Project")
            attr_xmldoc = xmldoc.createAttribute("Name")
            attr_xmldoc.value = name
            doc_pj.setAttributeNode(attr_xmldoc)
            Dim doc_test As Object = xmldoc.createTextNode(vbCr & "  ")
            datanode.appendChild(doc_test)
            datanode.appendChild(doc_pj)

            'project basic

            basicdatane = xmldoc.createElement("Basic")
            ' Basic's type attribute is always written empty, and pjxmlsetdataread does not read
            ' it back.
            attr_xmldoc = xmldoc.createAttribute("type")
            attr_xmldoc.value = ""
            basicdatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("electriccost") 'add
            attr_xmldoc.value = electricfee.ToString
            basicdatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("co2") 'add
            attr_xmldoc.value = co2kg.ToString
            basicdatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("currency") 'add
            attr_xmldoc.value = currency
            basicdatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("tempcelius") 'add
            ' tempunitceliusflag is stored as lowercase text. pjxmlsetdataread assigns that text
            ' straight back to the flag.
            If tempunitceliusflag = False Then
                attr_xmldoc.value = "false"
            Else
                attr_xmldoc.value = "true"
            End If
            basicdatane.setAttributeNode(attr_xmldoc)


            doc_test = xmldoc.createTextNode(vbCr & "      ")
            doc_pj.appendChild(doc_test)
            doc_pj.appendChild(basicdatane)

            placedatane = xmldoc.createElement("Place") 'add
            attr_xmldoc = xmldoc.createAttribute("country") 'add
            attr_xmldoc.value = selectedcountry
            placedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("area") 'add
            attr_xmldoc.value = selectedcity
            placedatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            doc_pj.appendChild(doc_test)
            doc_pj.appendChild(placedatane)


            buidlingtypedatane = xmldoc.createElement("Building")
            attr_xmldoc = xmldoc.createAttribute("type")
            attr_xmldoc.value = buildingtype 'add
            buidlingtypedatane.setAttributeNode(attr_xmldoc)

            ' Only this building type writes tempfl, tempfca and loadratio. The reader also looks
            ' for them only in this case.
            If buildingtype = "EvercoolRoom" Then

                attr_xmldoc = xmldoc.createAttribute("tempfl")
                attr_xmldoc.value = Tflxml.ToString
                buidlingtypedatane.setAttributeNode(attr_xmldoc)

                attr_xmldoc = xmldoc.createAttribute("tempfca")
                attr_xmldoc.value = Tfcaxml.ToString
                buidlingtypedatane.setAttributeNode(attr_xmldoc)

                attr_xmldoc = xmldoc.createAttribute("loadratio")
                attr_xmldoc.value = Rtio.ToString
                buidlingtypedatane.setAttributeNode(attr_xmldoc)

            End If

            doc_test = xmldoc.createTextNode(vbCr & "      ")
            doc_pj.appendChild(doc_test)
            doc_pj.appendChild(buidlingtypedatane)

            loaddatane = xmldoc.createElement("Load")
            attr_xmldoc = xmldoc.createAttribute("value")
            attr_xmldoc.value = setload
            loaddatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            doc_pj.appendChild(doc_test)
            doc_pj.appendChild(loaddatane)

            coolstartdatane = xmldoc.createElement("Coolstart")
            attr_xmldoc = xmldoc.createAttribute("temp")
            attr_xmldoc.value = startcool
            coolstartdatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            doc_pj.appendChild(doc_test)
            doc_pj.appendChild(coolstartdatane)

            ' Cooldate carries two periods. sm1, sd1, em1 and ed1 come from the _c variables, and
            ' sm2, sd2, em2 and ed2 come from the _c1 variables, using the same attribute names
            ' the reader expects.
            cooldatedatane = xmldoc.createElement("Cooldate")
            attr_xmldoc = xmldoc.createAttribute("sm1")
            attr_xmldoc.value = startmonth_c
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("sd1")
            attr_xmldoc.value = startday_c
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("em1")
            attr_xmldoc.value = endmonth_c
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("ed1")
            attr_xmldoc.value = endday_c
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("sm2")
            attr_xmldoc.value = startmonth_c1
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("sd2")
            attr_xmldoc.value = startday_c1
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("em2")
            attr_xmldoc.value = endmonth_c1
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("ed2")
            attr_xmldoc.value = endday_c1
            cooldatedatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            doc_pj.appendChild(doc_test)
            doc_pj.appendChild(cooldatedatane)

            ' The wrapper Coolweek gets no attributes. That is how the reader tells it apart from
            ' the entries nested inside it, which share its name.
            coolweekdatane = xmldoc.createElement("Coolweek")



            ' Day in the outer loop and hour in the inner loop give 7 × 24 = 168 entries: day 0
            ' hours 0–23, then day 1, and so on. The reader does not depend on this order because
            ' every entry names its own day and hour.
            For i = 0 To 6

                For j = 0 To 23

                    ex1coolweekdatane = xmldoc.createElement("Coolweek")
                    attr_xmldoc = xmldoc.createAttribute("day")
                    attr_xmldoc.value = i
                    ex1coolweekdatane.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("hour")
                    attr_xmldoc.value = j
                    ex1coolweekdatane.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("status")

                    ' Only a cell equal to True is written as "true". Any other value is written
                    ' as "false".
                    If scheduletable_cool(j, i) = True Then
                        attr_xmldoc.value = "true"
                    Else
                        attr_xmldoc.value = "false"
                    End If
                    ex1coolweekdatane.setAttributeNode(attr_xmldoc)

                    doc_test = xmldoc.createTextNode(vbCr & "          ")
                    coolweekdatane.appendChild(doc_test)
                    coolweekdatane.appendChild(ex1coolweekdatane)

                Next
            Next

            doc_test = xmldoc.createTextNode(vbCr & "      ")
            doc_pj.appendChild(doc_test)
            doc_pj.appendChild(coolweekdatane)

            heatstartdatane = xmldoc.createElement("Heatstart")
            attr_xmldoc = xmldoc.createAttribute("temp")
            attr_xmldoc.value = startheat
            heatstartdatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            doc_pj.appendChild(doc_test)
            doc_pj.appendChild(heatstartdatane)

            heatdatedatane = xmldoc.createElement("Heatdate")
            attr_xmldoc = xmldoc.createAttribute("sm1")
            attr_xmldoc.value = startmonth_h
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("sd1")
            attr_xmldoc.value = startday_h
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("em1")
            attr_xmldoc.value = endmonth_h
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("ed1")
            attr_xmldoc.value = endday_h
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("sm2")
            attr_xmldoc.value = startmonth_h1
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("sd2")
            attr_xmldoc.value = startday_h1
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("em2")
            attr_xmldoc.value = endmonth_h1
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("ed2")
            attr_xmldoc.value = endday_h1
            heatdatedatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            doc_pj.appendChild(doc_test)
            doc_pj.appendChild(heatdatedatane)

            ' The heating wrapper follows the same pattern: it has no attributes and holds 168
            ' entries with day, hour and status.
            heatweekdatane = xmldoc.createElement("Heatweek")

            For i = 0 To 6

                For j = 0 To 23

                    ex1heatweekdatane = xmldoc.createElement("Heatweek")
                    attr_xmldoc = xmldoc.createAttribute("day")
                    attr_xmldoc.value = i
                    ex1heatweekdatane.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("hour")
                    attr_xmldoc.value = j
                    ex1heatweekdatane.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("status")
                    If scheduletable_heat(j, i) = True Then
                        attr_xmldoc.value = "true"
                    Else
                        attr_xmldoc.value = "false"
                    End If

                    ex1heatweekdatane.setAttributeNode(attr_xmldoc)

                    doc_test = xmldoc.createTextNode(vbCr & "          ")
                    heatweekdatane.appendChild(doc_test)
                    heatweekdatane.appendChild(ex1heatweekdatane)

                Next
            Next

            doc_test = xmldoc.createTextNode(vbCr & "      ")
            doc_pj.appendChild(doc_test)
            doc_pj.appendChild(heatweekdatane)

            datagrid1datane = xmldoc.createElement("Datagrid1")

            ' One row is written per first-dimension index of extable3, so its current size
            ' decides the row count. After pjxmlsetdataread's ReDim, that size is nine rows.
            For i = 0 To extable3.GetLength(0) - 1
                doc_test3 = xmldoc.createElement("Datagrid1")
                attr_xmldoc = xmldoc.createAttribute("c0")
                attr_xmldoc.value = extable3(i, 0)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c1")
                attr_xmldoc.value = extable3(i, 1)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c2")
                attr_xmldoc.value = extable3(i, 2)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c3")
                attr_xmldoc.value = extable3(i, 3)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c4")
                attr_xmldoc.value = extable3(i, 4)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c5")
                attr_xmldoc.value = extable3(i, 5)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c6")
                attr_xmldoc.value = extable3(i, 6)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c7")
                attr_xmldoc.value = extable3(i, 7)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c8")
                attr_xmldoc.value = extable3(i, 8)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c9")
                attr_xmldoc.value = extable3(i, 9)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c10")
                attr_xmldoc.value = extable3(i, 10)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c11")
                attr_xmldoc.value = extable3(i, 11)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c12")
                attr_xmldoc.value = extable3(i, 12)
                doc_test3.setAttributeNode(attr_xmldoc)

                ' Columns c13 to c23 carry data only when calculationmode is "parameter base".
                ' Otherwise they are written as empty strings, and reading the file later fills
                ' those extable3 cells with empty text.
                If calculationmode = "parameter base" Then

                    attr_xmldoc = xmldoc.createAttribute("c13")
                    attr_xmldoc.value = extable3(i, 13)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c14")
                    attr_xmldoc.value = extable3(i, 14)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c15")
                    attr_xmldoc.value = extable3(i, 15)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c16")
                    attr_xmldoc.value = extable3(i, 16)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c17")
                    attr_xmldoc.value = extable3(i, 17)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c18")
                    attr_xmldoc.value = extable3(i, 18)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c19")
                    attr_xmldoc.value = extable3(i, 19)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c20")
                    attr_xmldoc.value = extable3(i, 20)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c21")
                    attr_xmldoc.value = extable3(i, 21)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c22")
                    attr_xmldoc.value = extable3(i, 22)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c23")
                    attr_xmldoc.value = extable3(i, 23)
                    doc_test3.setAttributeNode(attr_xmldoc)
                Else

                    attr_xmldoc = xmldoc.createAttribute("c13")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c14")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c15")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c16")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c17")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c18")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c19")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c20")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c21")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c22")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c23")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                End If

                doc_test = xmldoc.createTextNode(vbCr & "          ")
                datagrid1datane.appendChild(doc_test)
                datagrid1datane.appendChild(doc_test3)
            Next

            doc_test = xmldoc.createTextNode(vbCr & "      ")
            doc_pj.appendChild(doc_test)
            doc_pj.appendChild(datagrid1datane)

            ' Initialcost must remain the last child because pjxmlsetdataread stops reading a
            ' Project's children when it reaches Initialcost.
            initialcostdatane = xmldoc.createElement("Initialcost")
            attr_xmldoc = xmldoc.createAttribute("value0")
            attr_xmldoc.value = initialcost(0).ToString
            initialcostdatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("value1")
            attr_xmldoc.value = initialcost(1).ToString
            initialcostdatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("value2")
            attr_xmldoc.value = initialcost(2).ToString
            initialcostdatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            doc_pj.appendChild(doc_test)
            doc_pj.appendChild(initialcostdatane)

            ' Saving writes the whole document, with the new Project appended, back over xmlfile,
            ' then returns 1.
            xmldoc.save(xmlfile)

            Return 1

        ElseIf action = 2 Then

            ' Finds the Project to rewrite. Its twelve children are then replaced one by one by
            ' position, so the file's child order must be the one the add branch writes.
            datanode = xmldoc.selectSingleNode("//Project[@Name=" & xpathliteral(name) & "]")


            Dim doc_test3 As IXMLDOMElement

            'basic
            basicdatane = xmldoc.createElement("Basic")
            attr_xmldoc = xmldoc.createAttribute("type")
            attr_xmldoc.value = ""
            basicdatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("electriccost") 'add
            attr_xmldoc.value = electricfee.ToString
            basicdatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("co2") 'add
            attr_xmldoc.value = co2kg.ToString
            basicdatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("currency") 'add
            attr_xmldoc.value = currency
            basicdatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("tempcelius") 'add
            If tempunitceliusflag = False Then
                attr_xmldoc.value = "false"
            Else
                attr_xmldoc.value = "true"
            End If
            basicdatane.setAttributeNode(attr_xmldoc)


            ' The whitespace text goes inside the new element rather than next to it. The
            ' Project's child list therefore keeps exactly twelve element nodes, and the position
            ' chains below still reach the right child after each replace.
            Dim doc_test As Object = xmldoc.createTextNode(vbCr & "      ")
            basicdatane.appendChild(doc_test)
            ' firstChild is Basic because MSXML's default preserveWhiteSpace of False drops
            ' whitespace-only text on load. If that text were kept, firstChild would be a text
            ' node and every later position would be off.
            datanode.replaceChild(basicdatane, datanode.firstChild)


            'place
            placedatane = xmldoc.createElement("Place") 'add
            attr_xmldoc = xmldoc.createAttribute("country") 'add
            attr_xmldoc.value = selectedcountry
            placedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("area") 'add
            attr_xmldoc.value = selectedcity
            placedatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            placedatane.appendChild(doc_test)
            ' One nextSibling step reaches the second child, Place. Each later replace adds one
            ' more step: 2 Building, 3 Load, 4 Coolstart, 5 Cooldate, 6 Coolweek, 7 Heatstart, 8
            ' Heatdate, 9 Heatweek, 10 Datagrid1, 11 Initialcost.
            datanode.replaceChild(placedatane, datanode.firstChild.nextSibling)


            buidlingtypedatane = xmldoc.createElement("Building")
            attr_xmldoc = xmldoc.createAttribute("type")
            attr_xmldoc.value = buildingtype
            buidlingtypedatane.setAttributeNode(attr_xmldoc)

            If buildingtype = "EvercoolRoom" Then

                attr_xmldoc = xmldoc.createAttribute("tempfl")
                attr_xmldoc.value = Tflxml.ToString
                buidlingtypedatane.setAttributeNode(attr_xmldoc)

                attr_xmldoc = xmldoc.createAttribute("tempfca")
                attr_xmldoc.value = Tfcaxml.ToString
                buidlingtypedatane.setAttributeNode(attr_xmldoc)

                attr_xmldoc = xmldoc.createAttribute("loadratio")
                attr_xmldoc.value = Rtio.ToString
                buidlingtypedatane.setAttributeNode(attr_xmldoc)

            End If

            doc_test = xmldoc.createTextNode(vbCr & "      ")
            buidlingtypedatane.appendChild(doc_test)
            datanode.replaceChild(buidlingtypedatane, datanode.firstChild.nextSibling.nextSibling)

            loaddatane = xmldoc.createElement("Load")
            attr_xmldoc = xmldoc.createAttribute("value")
            attr_xmldoc.value = setload
            loaddatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            loaddatane.appendChild(doc_test)
            datanode.replaceChild(loaddatane, datanode.firstChild.nextSibling.nextSibling.nextSibling)


            coolstartdatane = xmldoc.createElement("Coolstart")
            attr_xmldoc = xmldoc.createAttribute("temp")
            attr_xmldoc.value = startcool
            coolstartdatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            coolstartdatane.appendChild(doc_test)
            datanode.replaceChild(coolstartdatane, datanode.firstChild.nextSibling.nextSibling.nextSibling.nextSibling)

            cooldatedatane = xmldoc.createElement("Cooldate")
            attr_xmldoc = xmldoc.createAttribute("sm1")
            attr_xmldoc.value = startmonth_c
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("sd1")
            attr_xmldoc.value = startday_c
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("em1")
            attr_xmldoc.value = endmonth_c
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("ed1")
            attr_xmldoc.value = endday_c
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("sm2")
            attr_xmldoc.value = startmonth_c1
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("sd2")
            attr_xmldoc.value = startday_c1
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("em2")
            attr_xmldoc.value = endmonth_c1
            cooldatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("ed2")
            attr_xmldoc.value = endday_c1
            cooldatedatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            cooldatedatane.appendChild(doc_test)
            datanode.replaceChild(cooldatedatane, datanode.firstChild.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling)


            coolweekdatane = xmldoc.createElement("Coolweek")


            ' The whole Coolweek wrapper with its 168 entries is rebuilt and swapped in as one
            ' node. The old entries are discarded together with the old wrapper.
            For i = 0 To 6

                For j = 0 To 23

                    ex1coolweekdatane = xmldoc.createElement("Coolweek")
                    attr_xmldoc = xmldoc.createAttribute("day")
                    attr_xmldoc.value = i
                    ex1coolweekdatane.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("hour")
                    attr_xmldoc.value = j
                    ex1coolweekdatane.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("status")

                    If scheduletable_cool(j, i) = True Then
                        attr_xmldoc.value = "true"
                    Else
                        attr_xmldoc.value = "false"
                    End If
                    ex1coolweekdatane.setAttributeNode(attr_xmldoc)

                    doc_test = xmldoc.createTextNode(vbCr & "            ")
                    coolweekdatane.appendChild(doc_test)
                    coolweekdatane.appendChild(ex1coolweekdatane)

                Next
            Next

            doc_test = xmldoc.createTextNode(vbCr & "      ")
            coolweekdatane.appendChild(doc_test)
            ' Six nextSibling steps reach the seventh child, which is the old Coolweek wrapper
            ' being replaced.
            datanode.replaceChild(coolweekdatane, datanode.firstChild.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling)


            heatstartdatane = xmldoc.createElement("Heatstart")
            attr_xmldoc = xmldoc.createAttribute("temp")
            attr_xmldoc.value = startheat
            heatstartdatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            heatstartdatane.appendChild(doc_test)
            datanode.replaceChild(heatstartdatane, datanode.firstChild.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling)

            heatdatedatane = xmldoc.createElement("Heatdate")
            attr_xmldoc = xmldoc.createAttribute("sm1")
            attr_xmldoc.value = startmonth_h
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("sd1")
            attr_xmldoc.value = startday_h
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("em1")
            attr_xmldoc.value = endmonth_h
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("ed1")
            attr_xmldoc.value = endday_h
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("sm2")
            attr_xmldoc.value = startmonth_h1
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("sd2")
            attr_xmldoc.value = startday_h1
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("em2")
            attr_xmldoc.value = endmonth_h1
            heatdatedatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("ed2")
            attr_xmldoc.value = endday_h1
            heatdatedatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            heatdatedatane.appendChild(doc_test)
            datanode.replaceChild(heatdatedatane, datanode.firstChild.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling)

            heatweekdatane = xmldoc.createElement("Heatweek")

            For i = 0 To 6

                For j = 0 To 23

                    ex1heatweekdatane = xmldoc.createElement("Heatweek")
                    attr_xmldoc = xmldoc.createAttribute("day")
                    attr_xmldoc.value = i
                    ex1heatweekdatane.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("hour")
                    attr_xmldoc.value = j
                    ex1heatweekdatane.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("status")
                    If scheduletable_heat(j, i) = True Then
                        attr_xmldoc.value = "true"
                    Else
                        attr_xmldoc.value = "false"
                    End If
                    ex1heatweekdatane.setAttributeNode(attr_xmldoc)

                    doc_test = xmldoc.createTextNode(vbCr & "          ")
                    heatweekdatane.appendChild(doc_test)
                    heatweekdatane.appendChild(ex1heatweekdatane)

                Next
            Next
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            heatweekdatane.appendChild(doc_test)
            datanode.replaceChild(heatweekdatane, datanode.firstChild.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling)

            datagrid1datane = xmldoc.createElement("Datagrid1")

            ' As in the add branch, the number of rows follows extable3's first dimension, not the
            ' number of rows the old Datagrid1 held.
            For i = 0 To extable3.GetLength(0) - 1
                doc_test3 = xmldoc.createElement("Datagrid1")
                attr_xmldoc = xmldoc.createAttribute("c0")
                attr_xmldoc.value = extable3(i, 0)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c1")
                attr_xmldoc.value = extable3(i, 1)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c2")
                attr_xmldoc.value = extable3(i, 2)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c3")
                attr_xmldoc.value = extable3(i, 3)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c4")
                attr_xmldoc.value = extable3(i, 4)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c5")
                attr_xmldoc.value = extable3(i, 5)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c6")
                attr_xmldoc.value = extable3(i, 6)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c7")
                attr_xmldoc.value = extable3(i, 7)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c8")
                attr_xmldoc.value = extable3(i, 8)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c9")
                attr_xmldoc.value = extable3(i, 9)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c10")
                attr_xmldoc.value = extable3(i, 10)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c11")
                attr_xmldoc.value = extable3(i, 11)
                doc_test3.setAttributeNode(attr_xmldoc)
                attr_xmldoc = xmldoc.createAttribute("c12")
                attr_xmldoc.value = extable3(i, 12)
                doc_test3.setAttributeNode(attr_xmldoc)

                If calculationmode = "parameter base" Then

                    attr_xmldoc = xmldoc.createAttribute("c13")
                    attr_xmldoc.value = extable3(i, 13)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c14")
                    attr_xmldoc.value = extable3(i, 14)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c15")
                    attr_xmldoc.value = extable3(i, 15)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c16")
                    attr_xmldoc.value = extable3(i, 16)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c17")
                    attr_xmldoc.value = extable3(i, 17)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c18")
                    attr_xmldoc.value = extable3(i, 18)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c19")
                    attr_xmldoc.value = extable3(i, 19)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c20")
                    attr_xmldoc.value = extable3(i, 20)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c21")
                    attr_xmldoc.value = extable3(i, 21)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c22")
                    attr_xmldoc.value = extable3(i, 22)
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c23")
                    attr_xmldoc.value = extable3(i, 23)
                    doc_test3.setAttributeNode(attr_xmldoc)
                Else

                    attr_xmldoc = xmldoc.createAttribute("c13")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c14")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c15")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c16")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c17")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c18")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c19")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c20")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c21")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c22")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                    attr_xmldoc = xmldoc.createAttribute("c23")
                    attr_xmldoc.value = ""
                    doc_test3.setAttributeNode(attr_xmldoc)
                End If

                doc_test = xmldoc.createTextNode(vbCr & "          ")
                datagrid1datane.appendChild(doc_test)
                datagrid1datane.appendChild(doc_test3)
            Next

            doc_test = xmldoc.createTextNode(vbCr & "      ")
            datagrid1datane.appendChild(doc_test)
            ' Ten steps reach the eleventh child, Datagrid1, which is replaced with the rows just
            ' built.
            datanode.replaceChild(datagrid1datane, datanode.firstChild.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling)

            initialcostdatane = xmldoc.createElement("Initialcost")
            attr_xmldoc = xmldoc.createAttribute("value0")
            attr_xmldoc.value = initialcost(0).ToString
            initialcostdatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("value1")
            attr_xmldoc.value = initialcost(1).ToString
            initialcostdatane.setAttributeNode(attr_xmldoc)
            attr_xmldoc = xmldoc.createAttribute("value2")
            attr_xmldoc.value = initialcost(2).ToString
            initialcostdatane.setAttributeNode(attr_xmldoc)
            doc_test = xmldoc.createTextNode(vbCr & "      ")
            initialcostdatane.appendChild(doc_test)
            ' Eleven steps reach the twelfth and last child, Initialcost. A Project must therefore
            ' have all twelve children for the change to run through.
            datanode.replaceChild(initialcostdatane, datanode.firstChild.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling.nextSibling)


            ' Saving writes the document with all twelve children replaced back over xmlfile, then
            ' returns 2.
            xmldoc.save(xmlfile)

            Return 2

        End If


        ' This is reached only for action values other than 1, 2 and 3, after loading and without
        ' saving.
        Return 0

    End Function


End Class
