/*
 * Pairs a zone number and a subzone number with a SkiaSharp path outlining that subzone's area.
 */
using System.Windows.Forms;
using Newtonsoft.Json;
using System.Runtime.Serialization.Formatters.Binary;

using SkiaSharp;
using SkiaSharp.Views.Desktop;
using SkiaSharp.Views.WindowsForms;

namespace Punto_Venta
{
    public class PathSubZona
    {
        public int zona;
        public int subzona;
        /// <summary>
        /// Stays null until a caller assigns a path.
        /// </summary>
        public SKPath area;
        
        public PathSubZona()
        { }
    }
}
