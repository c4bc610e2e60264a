// Stand-in members of the control suite's KeyedSubObjectBase (Infragistics.Shared) that the grid (part 014) uses.
using System;

namespace Infragistics.Shared
{
    /// <summary>An object with a key in a keyed collection.</summary>
    public interface IKeyedSubObject
    {
        string Key { get; }
    }

    public abstract partial class KeyedSubObjectBase : IKeyedSubObject
    {
    }
}
