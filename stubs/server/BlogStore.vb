' BlogStore: the stand-in server's (StubServer) blog accounts, read from the accounts file, and
' the entries posted to them (in memory only), for the blogs' pages.
Option Strict On

Imports System.IO
Imports System.Text

Public Class Account
    Public BlogUrl As String = ""
    Public BlogId As String = ""
    Public LoginId As String = ""
    Public Password As String = ""
    ''' <summary>Stored entries, oldest first. Guarded by SyncLock on the list.</summary>
    Public Entries As New List(Of BlogEntry)

    Public ReadOnly Property BlogHost As String
        Get
            Return New Uri(BlogUrl).Host.ToLowerInvariant()
        End Get
    End Property

    ''' <summary>The blog URL's path without its trailing slash ("" for the site root).</summary>
    Public ReadOnly Property BlogPath As String
        Get
            Return New Uri(BlogUrl).AbsolutePath.TrimEnd("/"c)
        End Get
    End Property
End Class

Public Class BlogEntry
    Public Id As String = ""
    Public Title As String = ""
    Public Body As String = ""
    Public Posted As DateTime
End Class

Public Module BlogStore
    Public Accounts As New List(Of Account)
    Private lastId As Integer = 0

    ''' <summary>
    ''' Reads "service,blogUrl,blogId,loginId,password" lines (UTF-8); service is not read. A header
    ''' line starting with "service,", blank lines and lines starting with "#" are skipped.
    ''' </summary>
    Public Sub Load(fileName As String)
        For Each raw As String In File.ReadAllLines(fileName, Encoding.UTF8)
            Dim line As String = raw.Trim()
            If line = "" OrElse line.StartsWith("#", StringComparison.Ordinal) OrElse
               line.StartsWith("service,", StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim f As String() = line.Split(","c)
            If f.Length <> 5 Then Throw New InvalidDataException("accounts line needs 5 fields: " & line)
            Dim a As New Account With {.BlogUrl = f(1).Trim(), .BlogId = f(2).Trim(),
                                      .LoginId = f(3).Trim(), .Password = f(4).Trim()}
            Accounts.Add(a)
        Next
    End Sub

    Public Function FindByBlogId(blogId As String) As Account
        For Each a As Account In Accounts
            If a.BlogId = blogId Then Return a
        Next
        Return Nothing
    End Function

    ''' <summary>The account whose blog URL has this host and path ("/x" and "/x/" are the same).</summary>
    Public Function FindByPage(host As String, path As String) As Account
        Dim p As String = path.TrimEnd("/"c)
        For Each a As Account In Accounts
            If a.BlogHost = host AndAlso a.BlogPath = p Then Return a
        Next
        Return Nothing
    End Function

    Public Function AddEntry(a As Account, title As String, body As String) As BlogEntry
        Dim e As New BlogEntry With {.Title = title, .Body = body, .Posted = DateTime.Now,
                                     .Id = System.Threading.Interlocked.Increment(lastId).ToString()}
        SyncLock a.Entries
            a.Entries.Add(e)
        End SyncLock
        Console.WriteLine("  stored entry {0} on {1}: {2}", e.Id, a.BlogUrl, title)
        Return e
    End Function

    ''' <summary>
    ''' The blog's page: every stored entry, newest first, each as
    ''' &lt;div class="entry" id="entry-ID"&gt; with an &lt;h2 class="entry-title"&gt; (escaped text) and a
    ''' &lt;div class="entry-body"&gt; holding the body as posted (HTML, as a blog shows it).
    ''' </summary>
    Public Function BlogPage(a As Account) As String
        Dim list As List(Of BlogEntry)
        SyncLock a.Entries
            list = New List(Of BlogEntry)(a.Entries)
        End SyncLock
        list.Reverse()

        Dim sb As New StringBuilder()
        sb.Append("<!DOCTYPE html>" & vbLf & "<html><head><meta charset=""utf-8"">")
        sb.Append("<title>").Append(Esc(a.BlogId)).Append("</title></head>" & vbLf & "<body>" & vbLf)
        sb.Append("<h1>").Append(Esc(a.BlogId)).Append("</h1>" & vbLf)
        For Each e As BlogEntry In list
            sb.Append("<div class=""entry"" id=""entry-").Append(e.Id).Append(""">" & vbLf)
            sb.Append("<h2 class=""entry-title"">").Append(Esc(e.Title)).Append("</h2>" & vbLf)
            sb.Append("<div class=""entry-date"">").Append(e.Posted.ToString("yyyy-MM-dd HH:mm:ss")).Append("</div>" & vbLf)
            sb.Append("<div class=""entry-body"">").Append(e.Body).Append("</div>" & vbLf)
            sb.Append("</div>" & vbLf)
        Next
        sb.Append("</body></html>" & vbLf)
        Return sb.ToString()
    End Function
End Module
