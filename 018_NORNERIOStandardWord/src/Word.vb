Imports Microsoft.Office.Interop.Word
