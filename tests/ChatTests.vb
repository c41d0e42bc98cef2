Imports System.Data.SqlServerCe
Imports Xunit

' Stores chats through MyDataEntities, which reads its connection string from Web.config, in a database
' made from the shipped schema.
Public Class ChatTests

    <Fact>
    Public Sub SavedChatsAreReadBackWithTheirFields()
        ' A fresh folder named from a GUID, so no run sees rows left by an earlier one; setting
        ' DataDirectory points a |DataDirectory| data source at it.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        AppDomain.CurrentDomain.SetData("DataDirectory", dir)
        Using con As New SqlCeConnection("Data Source=" & IO.Path.Combine(dir, "MyData.sdf"))
            con.Open()
            ' The shipped script sits four folders above the test output directory and is run as
            ' one command to create the tables in the new file.
            Call New SqlCeCommand(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../WebApplication5/App_Data/MyData.sql")), con).ExecuteNonQuery()
        End Using

        Dim time As Date? = New Date(2026, 12, 16, 9, 30, 15)
        Using db As New MyDataEntities()
            Dim first = Chat.CreateChat(1)
            first.User_Nick = "ann"
            first.Time = time
            first.Msg = "hello"
            db.AddToChats(first)
            ' The second chat leaves Time unset, so its column is stored as NULL and must read
            ' back as Nothing.
            Dim second = Chat.CreateChat(2)
            second.User_Nick = "bob"
            second.Msg = "hi ann"
            db.AddToChats(second)
            Assert.Equal(2, db.SaveChanges())
        End Using

        Using db As New MyDataEntities()
            ' Sorting by ID keeps the asserts independent of the order in which SELECT returns
            ' rows.
            Dim chats = db.Chats.OrderBy(Function(c) c.ID).ToList()
            Assert.Equal({1, 2}, chats.Select(Function(c) c.ID))
            Assert.Equal({"ann", "bob"}, chats.Select(Function(c) c.User_Nick))
            Assert.Equal({"hello", "hi ann"}, chats.Select(Function(c) c.Msg))
            Assert.Equal(time, chats(0).Time)
            Assert.Null(chats(1).Time)
        End Using
    End Sub

End Class
