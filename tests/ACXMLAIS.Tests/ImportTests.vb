Imports ACXMLAIS

''' <summary>The server's jobs, each run behind the licence check as the README tells (see Job).</summary>
Public Class ImportTests

    Private Const Page1 As String = "<Pages><Page ImportFileName=""img/page1.tif""/></Pages>"

    Private Shared Function Value(ByVal oNode As XmlNode, ByVal strPath As String) As String
        Dim oFound As XmlNode = oNode.SelectSingleNode(strPath)
        Return If(oFound Is Nothing, Nothing, oFound.Value)
    End Function

    <Fact>
    Public Sub ImportsOneFileAndWritesTheResultsBack()
        Using j As New Job
            j.Run("/i:$/in/AutoImp.xml")

            Dim b As XmlElement = j.Batch("March invoices")
            Assert.Equal("Ready|From the post room|3", String.Join("|", b.GetAttribute("State"), b.GetAttribute("Description"), b.GetAttribute("Priority")))
            Assert.Equal("North", Value(b, "BatchFields/Field[@Name='Region']/@Value"))
            Assert.Equal("30.5", Value(b, "ExpectedBatchTotals/Field[@Name='Amount']/@Value"))
            Dim d1 As XmlNode = b.SelectSingleNode("Documents/Document[1]")
            Assert.Equal("A-100", Value(d1, "IndexFields/Field[@Name='InvoiceNo']/@Value"))
            Assert.Equal("Pens 4 Paper 2", String.Join(" ", d1.SelectNodes("Tables/Table/Row/Field/@Value").Cast(Of XmlNode).Select(Function(n) n.Value)))
            Assert.Equal("scan0001.tif", Value(d1, "Pages/Page/@OriginalFileName"))
            Assert.True(File.Exists(Value(d1, "Pages/Page/@File")))
            ' The folder's document, its legacy table field, the nested folder and the loose page.
            Dim d2 As XmlNode = b.SelectSingleNode("Documents/Document[2]")
            Assert.Equal("42", Value(b, "Folders/Folder[@Id='" & Value(d2, "@Folder") & "']/IndexFields/Field/@Value"))
            Assert.Equal("Ink Toner", String.Join(" ", d2.SelectNodes("Tables/Table/Row/Field[@Name='Item']/@Value").Cast(Of XmlNode).Select(Function(n) n.Value)))
            Assert.Equal("43", Value(b, "Folders/Folder/Folder/IndexFields/Field/@Value"))
            Assert.EndsWith("page3.tif", Value(b, "Pages/Page/@ImportFile"))

            Dim x As XmlDocument = j.Xml("in/AutoImp.xml")
            Assert.Equal("1", Value(x, "//Batch[1]/@Processed"))
            Assert.Null(Value(x, "//Batch[1]/@ErrorCode"))
            Assert.Equal("11", Value(x, "//Batch[2]/@ErrorCode"))
            Assert.Equal("Batch class Receipts does not exist.", Value(x, "//Batch[2]/@ErrorMessage"))
            Assert.Equal("11", Value(x, "/ImportSession/@ErrorCode"))
            Assert.Null(j.Batch("Unknown class"))
            Assert.Contains("Batch class Receipts does not exist.", j.LogText())
            Assert.Contains("Batch class Receipts does not exist.", File.ReadAllText(j.P("Local/Logs/Error.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub MalformedFileIsLoggedAndLeftAsItIs()
        Using j As New Job
            File.WriteAllText(j.P("in/bad.xml"), "<ImportSession><Batches><Batch Name=""B"">")
            j.Run("/i:$/in/bad.xml /moveerror:$/err")
            Assert.Equal("<ImportSession><Batches><Batch Name=""B"">", File.ReadAllText(j.P("in/bad.xml")))
            Assert.Contains("is not well formed", j.LogText())
            Assert.Null(j.Batch("B"))
        End Using
    End Sub

    <Fact>
    Public Sub PollingImportsEveryFileOfTheFolder()
        Using j As New Job
            j.Write("poll/a.xml", "Name=""A"" RelativeImageFilePath=""../in""", Page1)
            j.Write("poll/b.xml", "Name=""B"" RelativeImageFilePath=""../in""", Page1)
            Assert.True(j.Start("/poll /polldir:$/poll /movesuccess:$/ok").DoProcessFiles())
            Assert.NotNull(j.Batch("A"))
            Assert.NotNull(j.Batch("B"))
            Assert.True(File.Exists(j.P("ok/a.xml")) And File.Exists(j.P("ok/b.xml")))
        End Using
    End Sub

    <Fact>
    Public Sub PollingGoesOnAfterAMalformedFile()
        Using j As New Job
            Directory.CreateDirectory(j.P("poll"))
            File.WriteAllText(j.P("poll/bad.xml"), "<ImportSession>")
            Dim p As clsXMLFileProcessor = j.Start("/poll /polldir:$/poll /movesuccess:$/ok")
            p.DoProcessFiles()
            ' Its writer finishes it; the next scan imports it whole.
            j.Write("poll/bad.xml", "Name=""C1"" RelativeImageFilePath=""../in""", Page1)
            File.WriteAllText(j.P("poll/bad.xml"), File.ReadAllText(j.P("poll/bad.xml")).Replace("</Batches>", "<Batch Name=""C2"" BatchClassName=""Invoices"" RelativeImageFilePath=""../in""><BatchFields><BatchField Name=""Region"" Value=""x""/></BatchFields>" & Page1 & "</Batch></Batches>"))
            p.DoProcessFiles()
            Assert.NotNull(j.Batch("C2"))
            Assert.True(File.Exists(j.P("ok/bad.xml")))
        End Using
    End Sub

    <Fact>
    Public Sub ControlFolderNamesTheFilesToImport()
        Using j As New Job
            j.Write("poll/a.xml", "Name=""A"" RelativeImageFilePath=""../in""", Page1)
            j.Write("poll/b.xml", "Name=""B"" RelativeImageFilePath=""../in""", Page1)
            Directory.CreateDirectory(j.P("ctl"))
            File.WriteAllText(j.P("ctl/a.go"), "")
            j.Start("/polldir:$/poll /controldir:$/ctl").DoProcessFiles()
            Assert.NotNull(j.Batch("A"))
            Assert.Null(j.Batch("B"))
            Assert.False(File.Exists(j.P("ctl/a.go")))
        End Using
    End Sub

    <Fact>
    Public Sub FailedFilesAreMovedApartFromSuccessfulOnes()
        Using j As New Job
            j.Write("poll/good.xml", "Name=""G"" RelativeImageFilePath=""../in""", Page1)
            j.Write("poll/fail.xml", "Name=""F"" RelativeImageFilePath=""../in""", "<Pages><Page ImportFileName=""img/none.tif""/></Pages>")
            j.Start("/poll /polldir:$/poll /movesuccess:$/ok /moveerror:$/err").DoProcessFiles()
            Assert.True(File.Exists(j.P("ok/good.xml")))
            Assert.Equal("19", Value(j.Xml("err/fail.xml"), "//Page/@ErrorCode"))
            Assert.Null(j.Batch("F"))
        End Using
    End Sub

    <Fact>
    Public Sub FolderListingItsFoldersFirstGetsTheImagesInThatOrder()
        Using j As New Job
            File.WriteAllBytes(j.P("in/four.tif"), Job.Tiff(4))
            j.Write("in/f.xml", "Name=""F"" RelativeImageFilePath="".""", "<Folders><Folder><Folders><Folder><Documents><Document><Pages><Page ImportFileName=""four.tif""/></Pages></Document></Documents></Folder></Folders>" &
                "<Documents><Document><Pages><Page ImportFileName=""img/page1.tif""/></Pages></Document></Documents></Folder></Folders>")
            j.Run("/i:$/in/f.xml")
            Dim b As XmlElement = j.Batch("F")
            Dim strInner As String = Value(b, "Folders/Folder/Folder/@Id")
            Assert.Equal(4, b.SelectNodes("Documents/Document[@Folder='" & strInner & "']/Pages/Page").Count)
            Assert.EndsWith("page1.tif", Value(b, "Documents/Document[@Folder!='" & strInner & "']/Pages/Page/@ImportFile"))
        End Using
    End Sub

    <Fact>
    Public Sub SingleDocumentProcessingImportsTheDocumentsWithTheirPages()
        Using j As New Job
            File.WriteAllBytes(j.P("in/two.tif"), Job.Tiff(2))
            j.Write("in/s.xml", "Name=""S"" RelativeImageFilePath=""."" EnableSingleDocProcessing=""1""", "<Documents><Document><Pages><Page ImportFileName=""two.tif"" OriginalFileName=""s1.tif""/></Pages></Document>" &
                "<Document><Pages><Page ImportFileName=""img/page1.tif""/></Pages></Document></Documents><Pages><Page ImportFileName=""img/page3.tif""/></Pages>")
            j.Run("/i:$/in/s.xml")
            Assert.Null(Value(j.Xml("in/s.xml"), "//@ErrorCode"))
            Dim b As XmlElement = j.Batch("S")
            Assert.Equal("s1.tif s1.tif", String.Join(" ", b.SelectNodes("Documents/Document[1]/Pages/Page/@OriginalFileName").Cast(Of XmlNode).Select(Function(n) n.Value)))
            Assert.EndsWith("page1.tif", Value(b, "Documents/Document[2]/Pages/Page/@ImportFile"))
            Assert.Equal(4, b.SelectNodes(".//Page").Count)
            Assert.EndsWith("page3.tif", Value(b, "Pages/Page/@ImportFile"))
        End Using
    End Sub

    <Fact>
    Public Sub StopMakesNoLoginAndImportsNothing()
        Using j As New Job
            modStart.Run(j.Start("/stop /i:$/in/AutoImp.xml", False))
            Assert.Null(j.Batch("March invoices"))
            Assert.Null(Value(j.Xml("in/AutoImp.xml"), "//@Processed"))
        End Using
    End Sub

    <Fact>
    Public Sub DelSuccessDeletesTheFileAndItsImages()
        Using j As New Job
            File.WriteAllBytes(j.P("in/two.tif"), Job.Tiff(2))
            j.Write("in/del.xml", "Name=""D"" RelativeImageFilePath="".""", "<Documents><Document><Pages><Page ImportFileName=""two.tif""/></Pages></Document></Documents>")
            j.Run("/i:$/in/del.xml /delsuccess")
            Assert.False(File.Exists(j.P("in/del.xml")) Or File.Exists(j.P("in/two.tif")))
            ' The only form type of the class is the default; a two-page TIFF gives two pages.
            Assert.Equal("InvoiceForm 2", Value(j.Batch("D"), "Documents/Document/@FormType") & " " & j.Batch("D").SelectNodes("Documents/Document/Pages/Page").Count)
        End Using
    End Sub

    <Theory>
    <InlineData("/u:nobody /p:x", "User nobody does not exist or the password is wrong.")>
    <InlineData("/u:clerk /p:clerk", "User clerk may not import batches: ")>
    Public Sub DefaultUserIsChecked(ByVal strUser As String, ByVal strMessage As String)
        Using j As New Job
            j.Write("in/x.xml", "Name=""X"" RelativeImageFilePath="".""", Page1, "")
            j.Run("/i:$/in/x.xml " & strUser)
            Assert.StartsWith(strMessage, j.Messages.Last())
            Assert.Null(j.Batch("X"))
        End Using
    End Sub

    <Fact>
    Public Sub UserOfTheFileOverridesTheDefault()
        Using j As New Job
            j.Write("in/x.xml", "Name=""X"" RelativeImageFilePath="".""", Page1, "UserID=""clerk"" Password=""clerk""")
            j.Run("/i:$/in/x.xml /u:admin /p:secret")
            Assert.Null(j.Batch("X"))
            Assert.Equal("8", Value(j.Xml("in/x.xml"), "//Batch/@ErrorCode"))
        End Using
    End Sub

    <Theory>
    <InlineData("", "", False)>
    <InlineData(" /n", "", True)>
    <InlineData(" /n", " DeleteBatchOnError=""1""", False)>
    Public Sub BadValueDeletesOrKeepsTheBatch(ByVal strOption As String, ByVal strAttribute As String, ByVal bKept As Boolean)
        Using j As New Job
            j.Write("in/v.xml", "Name=""V"" RelativeImageFilePath="".""", "<Documents><Document FormTypeName=""InvoiceForm""><IndexFields><IndexField Name=""Amount"" Value=""ten""/></IndexFields>" & Page1 & "</Document></Documents>", "UserID=""admin"" Password=""secret""" & strAttribute)
            j.Run("/i:$/in/v.xml" & strOption)
            Assert.Equal("2", Value(j.Xml("in/v.xml"), "//IndexField/@ErrorCode"))
            Assert.Equal(bKept, j.Batch("V") IsNot Nothing)
            If bKept Then Assert.Equal("0", Value(j.Batch("V"), "Documents/Document/IndexFields/Field[@Name='Amount']/@Value"))
        End Using
    End Sub

    <Fact>
    Public Sub KeptBatchGetsTheErrorPageForAMissingImage()
        Using j As New Job
            j.Write("in/m.xml", "Name=""M""", "<Documents><Document><Pages><Page ImportFileName=""none.tif""/></Pages></Document></Documents>")
            j.Run("/i:$/in/m.xml /n")
            Assert.Equal("19", Value(j.Xml("in/m.xml"), "//Page/@ErrorCode"))
            Assert.EndsWith("AIERRPG.TIF", Value(j.Batch("M"), "Documents/Document/Pages/Page/@ImportFile"))
        End Using
    End Sub

    <Fact>
    Public Sub MissingExpectedTotalStopsEvenAKeptBatch()
        Using j As New Job
            j.Write("in/t.xml", "Name=""T"" RelativeImageFilePath="".""", "<ExpectedBatchTotals><ExpectedBatchTotal Name=""Amount"" Value=""0""/></ExpectedBatchTotals>" & Page1)
            j.Run("/i:$/in/t.xml /n")
            Assert.Equal("The expected batch total Amount has no value.", Value(j.Xml("in/t.xml"), "//Batch/@ErrorMessage"))
            Assert.Equal(0, j.Batch("T").SelectNodes(".//Page").Count)
        End Using
    End Sub

    <Fact>
    Public Sub RequiredBatchFieldIsChecked()
        Using j As New Job
            j.Write("in/r.xml", "Name=""R"" RelativeImageFilePath="".""", Page1)
            File.WriteAllText(j.P("in/r.xml"), File.ReadAllText(j.P("in/r.xml")).Replace("Value=""South""", "Value="""""))
            j.Run("/i:$/in/r.xml")
            Assert.Equal("The required batch field Region has no value.", Value(j.Xml("in/r.xml"), "//Batch/@ErrorMessage"))
            Assert.Null(j.Batch("R"))
        End Using
    End Sub

    <Fact>
    Public Sub MonthlyLogGoesToItsFolder()
        Using j As New Job
            j.Write("in/u.xml", "Name=""U""", Page1)
            File.WriteAllText(j.P("in/u.xml"), File.ReadAllText(j.P("in/u.xml")).Replace("Invoices", "Nope"))
            j.Run("/i:$/in/u.xml /logmonthly:$/logs")
            Assert.Contains("Batch class Nope does not exist.", File.ReadAllText(j.P("logs/XML_" & Date.Today.ToString("yyMM") & ".txt")))
        End Using
    End Sub

    <Fact>
    Public Sub PollingStopsAtAFinalMessage()
        Using j As New Job
            j.Run("/poll /polldir:$/poll /movesuccess:$/CaptureData.xml/ok")
            Assert.Equal("The folder for successful files " & j.P("CaptureData.xml/ok") & " cannot be created.", j.Messages.Last())
        End Using
    End Sub

    <Fact>
    Public Sub ScheduledRestartChecksTheLicenceAgain()
        Using j As New Job("10")
            Dim p As clsXMLFileProcessor = j.Start("/poll /polldir:$/poll")
            Dim oTimer As Timers.Timer = CType(GetType(clsXMLFileProcessor).GetField("_oTimer", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(p), Timers.Timer)
            Assert.True(oTimer.Enabled And oTimer.Interval = 600000)
            oTimer.Interval = 10
            Threading.Thread.Sleep(300)
            Assert.Throws(Of NoHardwareKeyException)(Function() p.DoProcessFiles())
            oTimer.Stop()
        End Using
    End Sub

End Class
