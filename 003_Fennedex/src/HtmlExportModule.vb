' Writes a DataTable to a standalone UTF-8 HTML page that shows the rows in a table, with a print
' button and an Excel export button. The public entry point first settles the output path, which
' defaults to the desktop with a cleaned-up title and a random hex code as the file name. It then
' hands the table, title and optional total to the page builder and writes the resulting string to
' disk. Every title, column name, cell and total goes through the HTML encoder before it is
' embedded. The Excel export runs in the browser, where an inline script passes the table with id
' 'tbl' to the XLSX library loaded by a script tag.
Imports System.Data
Imports System.Net
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text.RegularExpressions

Public Module HtmlExportModule
    ''' <summary>
    ''' Exporte un DataTable vers un fichier HTML avec bouton Imprimer
    ''' et rend la table exportable en XLSX via bouton ("Exporter en Excel").
    ''' </summary>
    Public Function ExportEnHTML_FromDataTable( _
        dt As DataTable, _
        titre As String, _
        Optional filename As String = "", _
        Optional totalGeneral As String = "" _
    ) As String

        If dt Is Nothing Then Throw New ArgumentNullException(NameOf(dt))
        ' A blank or whitespace title becomes "Export", so the default file name and the page
        ' heading always have text.
        If String.IsNullOrWhiteSpace(titre) Then titre = "Export"

        ' Nom de fichier par défaut
        If String.IsNullOrWhiteSpace(filename) Then
            Dim desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            Dim safe As String = MakeSafeFileName(titre)
            Dim code As String = RandomHex(5)
            filename = Path.Combine(desktop, $"{safe}_{code}.html")
        ElseIf Not Path.GetExtension(filename).ToLowerInvariant() = ".html" Then
            filename &= ".html"
        End If

        Dim html As String = BuildHtml(dt, titre, totalGeneral)
        ' WriteAllText creates or overwrites the file, and any IO error propagates to the caller.
        File.WriteAllText(filename, html, Encoding.UTF8)
        Return filename
    End Function

    Private Function BuildHtml(dt As DataTable, titre As String, totalGeneral As String) As String
        Dim sb As New StringBuilder(65536)

        sb.AppendLine("<!doctype html>")
        sb.AppendLine("<html lang='fr'>")
        sb.AppendLine("<head>")
        sb.AppendLine("  <meta charset='utf-8'/>")
        sb.AppendLine("  <meta name='viewport' content='width=device-width, initial-scale=1'/>")
        sb.AppendLine($"  <title>{HtmlEncode(titre)}</title>")
        sb.AppendLine("  <style>")
        sb.AppendLine("    body{font-family:Arial,sans-serif;padding:16px}")
        sb.AppendLine("    h2{margin:0 0 12px 0}")
        sb.AppendLine("    .bar{display:flex;gap:8px;align-items:center;flex-wrap:wrap;margin:10px 0 14px}")
        sb.AppendLine("    button{padding:8px 12px;border:1px solid #ccc;background:#f7f7f7;cursor:pointer;border-radius:6px}")
        sb.AppendLine("    button:hover{background:#eee}")
        sb.AppendLine("    .meta{color:#666;font-size:13px}")
        sb.AppendLine("    .tablewrap{overflow:auto; max-height:75vh;}")
        sb.AppendLine("    table{border-collapse:collapse;width:100%}")
        sb.AppendLine("    th,td{border:1px solid #ddd;padding:7px;font-size:13px;vertical-align:top}")
        sb.AppendLine("    th{background:#f5f5f5;position:sticky;top:0}")
        sb.AppendLine("    tr:nth-child(even) td{background:#fcfcfc}")
        ' ---------- PRINT ----------
        sb.AppendLine("    @page{size:A4; margin:12mm}")
        ' Print rules hide the button bar and drop the scroll box so every row prints. They also
        ' repeat the thead and tfoot on each printed page.
        sb.AppendLine("    @media print{")
        sb.AppendLine("      .bar{display:none}")
        sb.AppendLine("      body{padding:0}")
        sb.AppendLine("      .tablewrap{overflow:visible !important; max-height:none !important}")
        sb.AppendLine("      th{position:static}")
        sb.AppendLine("      table{width:100% !important; font-size:11px; table-layout:fixed}")
        sb.AppendLine("      th,td{padding:5px; word-wrap:break-word; overflow-wrap:anywhere}")
        sb.AppendLine("      tr{page-break-inside:avoid}")
        sb.AppendLine("      thead{display:table-header-group}")
        sb.AppendLine("      tfoot{display:table-footer-group}")
        sb.AppendLine("    }")
        sb.AppendLine("  </style>")
        sb.AppendLine("</head>")
        sb.AppendLine("<body>")
        sb.AppendLine($"<h2>{HtmlEncode(titre)}</h2>")
        sb.AppendLine("<div class='bar'>")
        sb.AppendLine("  <button type='button' onclick='window.print()'>Imprimer</button>")
        sb.AppendLine("  <button type='button' onclick='exportTableToXlsx()'>Exporter en Excel (XLSX)</button>")
        Dim metaTotal As String = ""
        If Not String.IsNullOrWhiteSpace(totalGeneral) Then
            metaTotal = " &nbsp; | &nbsp; Total : " & HtmlEncode(totalGeneral)
        End If
        sb.AppendLine($"  <span class='meta'>Lignes : {dt.Rows.Count}{metaTotal}</span>")
        sb.AppendLine("</div>")

        ' Wrapper
        sb.AppendLine("<div class='tablewrap'>")
        sb.AppendLine("<table id='tbl'>")
        sb.AppendLine("<thead><tr>")
        For Each col As DataColumn In dt.Columns
            sb.Append("<th>").Append(HtmlEncode(col.ColumnName)).AppendLine("</th>")
        Next
        sb.AppendLine("</tr></thead>")

        sb.AppendLine("<tbody>")
        For Each row As DataRow In dt.Rows
            sb.AppendLine("<tr>")
            For Each col As DataColumn In dt.Columns
                Dim cell As String = ""
                ' DBNull cells render empty. DateTime values keep only the date, as yyyy-MM-dd.
                ' Other values use ToString under the current culture.
                If Not IsDBNull(row(col)) Then
                    If TypeOf row(col) Is DateTime Then
                        cell = CDate(row(col)).ToString("yyyy-MM-dd")
                    Else
                        cell = row(col).ToString()
                    End If
                End If
                sb.Append("<td>").Append(HtmlEncode(cell)).AppendLine("</td>")
            Next
            sb.AppendLine("</tr>")
        Next
        sb.AppendLine("</tbody>")

        ' Uses the same non-blank test as the toolbar summary, so the total appears in both places
        ' or in neither. Its colspan covers every column.
        If Not String.IsNullOrWhiteSpace(totalGeneral) Then
            sb.AppendLine("<tfoot>")
            sb.AppendLine("<tr>")
            sb.AppendLine($"  <td colspan='{dt.Columns.Count}' style='text-align:right;font-weight:bold;background:#fafafa'>Total : {HtmlEncode(totalGeneral)}</td>")
            sb.AppendLine("</tr>")
            sb.AppendLine("</tfoot>")
        End If

        sb.AppendLine("</table>")
        sb.AppendLine("</div>") ' tablewrap

        sb.AppendLine("<script src='https://cdn.jsdelivr.net/npm/xlsx@0.18.5/dist/xlsx.full.min.js'></script>")
        sb.AppendLine("<script>")
        sb.AppendLine("function exportTableToXlsx(){")
        sb.AppendLine("  const table = document.getElementById('tbl');")
        sb.AppendLine("  const wb = XLSX.utils.table_to_book(table, { sheet: 'Feuil1' });")
        ' Each character other than an ASCII letter, digit, hyphen, underscore or space becomes an
        ' underscore. For example, "Stock/Bois" downloads as "Stock_Bois.xlsx".
        sb.AppendLine("  const name = document.title.replace(/[^a-z0-9-_ ]/gi,'_') || 'export';")
        sb.AppendLine("  XLSX.writeFile(wb, name + '.xlsx');")
        sb.AppendLine("}")
        sb.AppendLine("</script>")
        sb.AppendLine("</body>")
        sb.AppendLine("</html>")

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The length is clamped to 4..10, and each byte yields two uppercase hex digits. For length 5,
    ''' (5+1)\2 = 3 bytes give 6 digits, which are cut back to 5.
    ''' </summary>
    Private Function RandomHex(Optional length As Integer = 5) As String
        If length < 4 Then length = 4
        If length > 10 Then length = 10
        Dim rnd As New Random()
        Dim bytes(((length + 1) \ 2) - 1) As Byte
        rnd.NextBytes(bytes)
        Dim hex As String = BitConverter.ToString(bytes).Replace("-", "")
        Return hex.Substring(0, Math.Min(length, hex.Length))
    End Function

    Private Function MakeSafeFileName(s As String) As String
        ' Each run of characters that are not word characters, hyphens or spaces becomes a single
        ' underscore, and then remaining spaces also become underscores. For example, "Ventes /
        ' Stock" becomes "Ventes _ Stock" and then "Ventes___Stock". A result that ends up empty
        ' falls back to "Export", and anything longer is cut to 60 characters.
        Dim cleaned = Regex.Replace(s, "[^\w\- ]+", "_").Trim().Replace(" ", "_")
        If cleaned.Length = 0 Then cleaned = "Export"
        If cleaned.Length > 60 Then cleaned = cleaned.Substring(0, 60)
        Return cleaned
    End Function

    Private Function HtmlEncode(s As String) As String
        ' Nothing is treated as an empty string, so callers can pass possibly-null column names or
        ' totals.
        Return WebUtility.HtmlEncode(If(s, ""))
    End Function
End Module
