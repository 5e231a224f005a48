// Stands in for the Visual Basic Power Packs shapes (Microsoft.VisualBasic.PowerPacks.Vs), which
// come only with Visual Studio and are not to be had here. It holds only what the 021 profile
// dialog's designer sets: a ShapeContainer holding LineShapes, each drawn as a line in its
// border colour on the container.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.PowerPacks
{
    /// <summary>A shape drawn by the ShapeContainer it belongs to.</summary>
    public abstract class Shape : Component
    {
        public string Name { get; set; }
        public AnchorStyles Anchor { get; set; }
        public Color BorderColor { get; set; } = SystemColors.WindowText;
        internal abstract void Draw(Graphics graphics);
    }

    /// <summary>A straight line from (X1, Y1) to (X2, Y2) in the container's coordinates.</summary>
    public class LineShape : Shape
    {
        public int X1 { get; set; }
        public int Y1 { get; set; }
        public int X2 { get; set; }
        public int Y2 { get; set; }

        internal override void Draw(Graphics graphics)
        {
            using (var pen = new Pen(BorderColor))
            {
                graphics.DrawLine(pen, X1, Y1, X2, Y2);
            }
        }
    }

    /// <summary>The shapes of one container, in drawing order.</summary>
    public class ShapeCollection
    {
        private readonly List<Shape> _shapes = new List<Shape>();
        private readonly Control _owner;

        internal ShapeCollection(Control owner)
        {
            _owner = owner;
        }

        internal IEnumerable<Shape> Items => _shapes;

        public void AddRange(Shape[] shapes)
        {
            _shapes.AddRange(shapes);
            _owner.Invalidate();
        }
    }

    /// <summary>A transparent control that draws its shapes.</summary>
    public class ShapeContainer : UserControl
    {
        public ShapeContainer()
        {
            Shapes = new ShapeCollection(this);
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            BackColor = Color.Transparent;
        }

        public ShapeCollection Shapes { get; }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            foreach (var shape in Shapes.Items)
            {
                shape.Draw(e.Graphics);
            }
        }
    }
}
