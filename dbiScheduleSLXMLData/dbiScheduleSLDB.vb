' Saves the schedule control's schedules, rows and custom areas as one XML tree and restores them,
' in either a per-user isolated store file or a file in the documents folder. Each save runs
' BuildDocument and then writes the tree. Each load reads a tree and then passes it to
' LoadDocument. ItemElement and ReadItem recurse in step, so nested rows keep their depth. The
' shared myName fixes both the isolated file name and the ending of documents-folder files.
Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Xml
Imports System.Xml.Linq
Imports Dbi.SLControl.dbiSchedule

Namespace dbiScheduleSLDB

    ''' <summary>
    ''' Saves the schedule control's schedules, rows and custom areas as XML and loads them back,
    ''' either in the application's isolated store or in the user's documents folder. Every call
    ''' returns Nothing on success and the Exception on failure, so the page can show its Message.
    ''' </summary>
    Public Class dbiScheduleSLDB

        ''' <summary>
        ''' The control that is saved from and loaded into.
        ''' </summary>
        Private mySchedule As dbiScheduleSL

        ''' <summary>
        ''' The base name of the store file: "name.xml" in isolated storage, and the ending
        ''' ".name.xml" of every file saved to the documents folder. An empty name means
        ''' "dbiScheduleSL".
        ''' </summary>
        Private myName As String

        ''' <summary>
        ''' The schedule is not checked here; if it is Nothing, the first save or load fails and
        ''' returns a NullReferenceException. For example, a name of "" gives the isolated file
        ''' "dbiScheduleSL.xml".
        ''' </summary>
        Public Sub New(ByVal schedule As dbiScheduleSL, ByVal name As String)

            mySchedule = schedule
            If String.IsNullOrEmpty(name) Then
                myName = "dbiScheduleSL"
            Else
                myName = name
            End If

        End Sub

#Region " Isolated Storage "

        ''' <summary>
        ''' The document is built before the store is opened, so an error while reading the control
        ''' leaves any earlier file untouched; only then does FileMode.Create truncate and replace
        ''' it.
        ''' </summary>
        Public Function SaveAll2IsolatedStorage() As Exception

            Try
                Dim document As XDocument = BuildDocument()

                ' The nested Using blocks close the stream before the store is disposed.
                Using store As IsolatedStorageFile = IsolatedStorageFile.GetUserStoreForAssembly()
                    Using stream As New IsolatedStorageFileStream(IsolatedFileName(), FileMode.Create, FileAccess.Write, store)
                        document.Save(stream)
                    End Using
                End Using

                Return Nothing
            Catch ex As Exception
                Return ex
            End Try

        End Function

        ''' <summary>
        ''' Checking for the file first turns a first run into a FileNotFoundException with a
        ''' readable message; the early Return inside Using still disposes the store.
        ''' </summary>
        Public Function LoadAllFromIsolatedStorage() As Exception

            Try
                Dim document As XDocument

                Using store As IsolatedStorageFile = IsolatedStorageFile.GetUserStoreForAssembly()
                    If Not store.FileExists(IsolatedFileName()) Then
                        Return New FileNotFoundException("No schedule has been saved to isolated storage yet.", IsolatedFileName())
                    End If

                    Using stream As New IsolatedStorageFileStream(IsolatedFileName(), FileMode.Open, FileAccess.Read, store)
                        ' The whole document is parsed and the stream closed before LoadDocument
                        ' touches the control.
                        document = XDocument.Load(stream)
                    End Using
                End Using

                LoadDocument(document)
                Return Nothing
            Catch ex As Exception
                Return ex
            End Try

        End Function

        ''' <summary>
        ''' For example, a name of "Plan" gives "Plan.xml".
        ''' </summary>
        Private Function IsolatedFileName() As String

            Return myName & ".xml"

        End Function

#End Region

#Region " Local Directory "

        ''' <summary>
        ''' Writes "fileName.name.xml" in the user's documents folder, creating the folder if it is
        ''' missing. A save with the same file name replaces the earlier file.
        ''' </summary>
        Public Function SaveAll2LocalDirectory(ByVal fileName As String) As Exception

            Try
                Dim document As XDocument = BuildDocument()
                Dim folder As String = LocalFolder()

                ' CreateDirectory does nothing when the folder already exists.
                Directory.CreateDirectory(folder)
                ' For example, fileName "week1" with name "Plan" writes "week1.Plan.xml"; a
                ' Nothing fileName concatenates as "" and gives ".Plan.xml".
                document.Save(Path.Combine(folder, fileName & LocalFileEnding()))

                Return Nothing
            Catch ex As Exception
                Return ex
            End Try

        End Function

        ''' <summary>
        ''' Reads back the newest file that SaveAll2LocalDirectory wrote, by last write time.
        ''' </summary>
        Public Function LoadAllFromLocalDirectory() As Exception

            Try
                Dim folder As String = LocalFolder()
                Dim newest As FileInfo = Nothing

                If Directory.Exists(folder) Then
                    ' The pattern "*.Plan.xml" picks up only this instance's files, so stores with
                    ' other names can share the folder.
                    For Each candidate As FileInfo In New DirectoryInfo(folder).GetFiles("*" & LocalFileEnding())
                        ' UTC times avoid daylight-saving jumps; because the comparison is strict,
                        ' on equal times the file seen first is kept.
                        If newest Is Nothing OrElse candidate.LastWriteTimeUtc > newest.LastWriteTimeUtc Then
                            newest = candidate
                        End If
                    Next
                End If

                If newest Is Nothing Then
                    ' This is reached both when the folder is absent and when no file matches; the
                    ' exception is returned rather than thrown.
                    Return New FileNotFoundException("No saved schedule (*" & LocalFileEnding() & ") was found in " & folder & ".")
                End If

                LoadDocument(XDocument.Load(newest.FullName))
                Return Nothing
            Catch ex As Exception
                Return ex
            End Try

        End Function

        Private Function LocalFolder() As String

            ' DoNotVerify returns the path even if the folder does not exist yet, which is why the
            ' save creates it and the load tests Directory.Exists.
            Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments, Environment.SpecialFolderOption.DoNotVerify)

        End Function

        Private Function LocalFileEnding() As String

            ' The leading dot separates the caller's file name from the store name, as in "week1"
            ' + ".Plan.xml".
            Return "." & myName & ".xml"

        End Function

#End Region

#Region " XML "

        ''' <summary>
        ''' The control's content as XML: schedules (Start, End, TimeType), rows (cell texts, bars
        ''' with their text alignment, child rows) and custom areas (Start, End, Daily).
        ''' </summary>
        Private Function BuildDocument() As XDocument

            Dim schedulesElement As New XElement("Schedules")
            For Each schedule As dbiScheduleObject In mySchedule.Schedules
                ' XAttribute writes dates in XML round-trip form, keeping their Kind, which
                ' ReadDate reads back with RoundtripKind; TimeType is stored by enum name for
                ' Enum.Parse.
                schedulesElement.Add(New XElement("Schedule",
                                                  New XAttribute("Start", schedule.Start),
                                                  New XAttribute("End", schedule.End),
                                                  New XAttribute("TimeType", schedule.TimeType.ToString())))
            Next

            Dim itemsElement As New XElement("Items")
            For Each item As dbiListItem In mySchedule.Items
                itemsElement.Add(ItemElement(item))
            Next

            Dim areasElement As New XElement("CustomAreas")
            For Each area As dbiCustomArea In mySchedule.CustomAreas
                areasElement.Add(New XElement("CustomArea",
                                              New XAttribute("Start", area.Start),
                                              New XAttribute("End", area.End),
                                              New XAttribute("Daily", area.Daily)))
            Next

            ' LoadDocument rejects any file whose root element has a different name.
            Return New XDocument(New XElement("dbiSchedule", schedulesElement, itemsElement, areasElement))

        End Function

        ''' <summary>
        ''' Writes cells, then bars, then child rows, recursing once per level. ReadItem selects
        ''' each kind by element name, so the order inside an Item does not matter when reading.
        ''' </summary>
        Private Function ItemElement(ByVal item As dbiListItem) As XElement

            Dim element As New XElement("Item")

            For Each cell As dbiListCell In item.Cells
                ' A Nothing text is written as "", so it loads back as "" rather than Nothing.
                element.Add(New XElement("Cell", New XAttribute("Text", If(cell.Text, ""))))
            Next

            For Each bar As dbiTimeBarItem In item.TimeBars
                element.Add(New XElement("TimeBar",
                                         New XAttribute("Start", bar.Start),
                                         New XAttribute("End", bar.End),
                                         New XAttribute("Text", If(bar.Text, "")),
                                         New XAttribute("TextAlign", bar.TextAlign.ToString())))
            Next

            For Each child As dbiListItem In item.Items
                element.Add(ItemElement(child))
            Next

            Return element

        End Function

        ''' <summary>
        ''' Builds everything from the document first, so a damaged file leaves the control as it
        ''' was; then clears the control's schedules, rows and custom areas and adds the new ones.
        ''' </summary>
        Private Sub LoadDocument(ByVal document As XDocument)

            Dim root As XElement = document.Root
            ' This rejects well-formed XML that was not written by BuildDocument.
            If root Is Nothing OrElse root.Name.LocalName <> "dbiSchedule" Then
                Throw New InvalidDataException("The file does not hold a saved schedule.")
            End If

            Dim newSchedules As New List(Of dbiScheduleObject)
            ' A missing section yields no elements, so an absent Schedules section loads as zero
            ' schedules and still clears the current ones.
            For Each element As XElement In root.Elements("Schedules").Elements("Schedule")
                Dim schedule As New dbiScheduleObject()
                schedule.Start = ReadDate(element, "Start")
                schedule.End = ReadDate(element, "End")
                ' Enum.Parse is case-sensitive here; an unknown name throws ArgumentException
                ' before anything in the control has changed.
                schedule.TimeType = CType([Enum].Parse(GetType(enumTimeType), ReadText(element, "TimeType")), enumTimeType)
                newSchedules.Add(schedule)
            Next

            Dim newItems As New List(Of dbiListItem)
            For Each element As XElement In root.Elements("Items").Elements("Item")
                newItems.Add(ReadItem(element))
            Next

            Dim newAreas As New List(Of dbiCustomArea)
            For Each element As XElement In root.Elements("CustomAreas").Elements("CustomArea")
                Dim area As New dbiCustomArea()
                area.Start = ReadDate(element, "Start")
                area.End = ReadDate(element, "End")
                ' XmlConvert accepts "true", "false", "1" and "0"; XAttribute writes a Boolean as
                ' "true" or "false".
                area.Daily = XmlConvert.ToBoolean(ReadText(element, "Daily"))
                newAreas.Add(area)
            Next

            ' Clearing happens only after every element has parsed, which is what leaves the
            ' control intact when the input is bad.
            mySchedule.Schedules.Clear()
            mySchedule.Items.Clear()
            mySchedule.CustomAreas.Clear()

            For Each schedule As dbiScheduleObject In newSchedules
                mySchedule.Schedules.Add(schedule)
            Next
            For Each item As dbiListItem In newItems
                mySchedule.Items.Add(item)
            Next
            For Each area As dbiCustomArea In newAreas
                mySchedule.CustomAreas.Add(area)
            Next

            ' This is called once, after all three collections are refilled.
            mySchedule.Invalidate()

        End Sub

        ''' <summary>
        ''' Mirrors ItemElement. Cell, TimeBar and Item children are read by name, so any other
        ''' child elements are ignored.
        ''' </summary>
        Private Function ReadItem(ByVal element As XElement) As dbiListItem

            Dim item As New dbiListItem()

            For Each cellElement As XElement In element.Elements("Cell")
                Dim cell As New dbiListCell()
                cell.Text = ReadText(cellElement, "Text")
                item.Cells.Add(cell)
            Next

            For Each barElement As XElement In element.Elements("TimeBar")
                Dim bar As New dbiTimeBarItem()
                bar.Start = ReadDate(barElement, "Start")
                bar.End = ReadDate(barElement, "End")
                bar.Text = ReadText(barElement, "Text")
                bar.TextAlign = CType([Enum].Parse(GetType(enumBarTextAlign), ReadText(barElement, "TextAlign")), enumBarTextAlign)
                item.TimeBars.Add(bar)
            Next

            For Each childElement As XElement In element.Elements("Item")
                item.Items.Add(ReadItem(childElement))
            Next

            Return item

        End Function

        ''' <summary>
        ''' For example, a TimeBar without a Text attribute gives "A TimeBar entry has no Text."; an
        ''' attribute that is present but empty returns "".
        ''' </summary>
        Private Function ReadText(ByVal element As XElement, ByVal attributeName As String) As String

            Dim attribute As XAttribute = element.Attribute(attributeName)
            If attribute Is Nothing Then
                Throw New InvalidDataException("A " & element.Name.LocalName & " entry has no " & attributeName & ".")
            End If

            Return attribute.Value

        End Function

        Private Function ReadDate(ByVal element As XElement, ByVal attributeName As String) As Date

            ' RoundtripKind restores Utc, Local or Unspecified as written; a value with no zone or
            ' offset comes back as Unspecified.
            Return XmlConvert.ToDateTime(ReadText(element, attributeName), XmlDateTimeSerializationMode.RoundtripKind)

        End Function

#End Region

    End Class

End Namespace
