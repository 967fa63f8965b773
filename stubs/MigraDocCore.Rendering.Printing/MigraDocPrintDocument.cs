// Stands in for MigraDoc's MigraDocPrintDocument: a PrintDocument for a prepared DocumentRenderer.
using System.Drawing.Printing;

namespace MigraDocCore.Rendering.Printing
{
    /// <summary>
    /// Prints one sheet per page of the renderer's prepared document. MigraDocCore draws only to
    /// PDF (it has no GDI+ renderer), so the sheets come out blank: the PDF report shows the content.
    /// </summary>
    public class MigraDocPrintDocument : PrintDocument
    {
        private readonly DocumentRenderer _Renderer;
        private int _PageNumber;

        public MigraDocPrintDocument(DocumentRenderer renderer)
        {
            _Renderer = renderer;
        }

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            base.OnBeginPrint(e);
            _PageNumber = 1;
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            base.OnPrintPage(e);
            _PageNumber += 1;
            e.HasMorePages = _PageNumber <= _Renderer.FormattedDocument.PageCount;
        }
    }
}
