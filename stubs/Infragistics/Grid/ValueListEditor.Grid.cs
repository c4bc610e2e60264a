// Stand-in for the control suite's design-time helpers (Infragistics.Win) that the grid's column (part 014) names in attributes,
// for its DateTimeEditor, the embeddable editor the grid gives date columns, and for AssemblyRef, which names the suite's
// core assembly in the grid's serialization streams.
using System.ComponentModel;
using System.Drawing.Design;

namespace Infragistics.Win
{
    public class ValueListEditor : UITypeEditor
    {
    }

    public class IValueListTypeConverter : TypeConverter
    {
    }

    public partial class DateTimeEditor : EmbeddableEditorBase
    {
    }
}

namespace Infragistics.Win
{
    /// <summary>Names the suite's core assembly in serialization streams.</summary>
    public static class AssemblyRef
    {
        public static readonly string Name = typeof(AssemblyRef).Assembly.FullName;
    }
}
