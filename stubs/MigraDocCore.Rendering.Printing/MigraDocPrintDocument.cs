// Stands in for MigraDoc's MigraDocPrintDocument: a PrintDocument for a prepared DocumentRenderer.
using System.Drawing;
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

        /// <summary>
        /// Prints on the printer chosen. Where no printer is installed (the printing system of Mono
        /// then refuses the job), the sheets go through the same page events on a blank page, so the
        /// call runs as it would on a printer.
        /// </summary>
        public new void Print()
        {
            if (PrinterSettings.IsValid)
            {
                base.Print();
                return;
            }
            var args = new PrintEventArgs();
            OnBeginPrint(args);
            if (args.Cancel) return;
            using (var sheet = new Bitmap(827, 1169))
            using (var graphics = Graphics.FromImage(sheet))
            {
                var bounds = new Rectangle(0, 0, sheet.Width, sheet.Height);
                PrintPageEventArgs page;
                do
                {
                    page = new PrintPageEventArgs(graphics, bounds, bounds, null);
                    OnPrintPage(page);
                } while (page.HasMorePages && !page.Cancel);
            }
            OnEndPrint(args);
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
