/*
 * Declares COM-facing interfaces for the error types. Every one exposes a read-only Message and a
 * ToString at DispId 0 as the default member. Each then adds the details its error carries, such
 * as an element index, range lists, wrapped or collected exceptions, XML-schema validation
 * arguments or received values. Each interface has its own Guid, and EditorBrowsable(Never) hides
 * it from code completion.
 */
namespace Miroria.WirelessChEmulator.Errors
{
    using System.Collections;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Xml.Schema;
    using Miroria.WirelessChEmulator.DriverFunction;
    using Miroria.WirelessChEmulator.Framework;
    
    
    [Guid("7F3F36A9-A2AD-4080-B6E8-8196447B9365")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _ArrayElemInvalidException
    {
        [DispId(1610743812)]
        string Message { get; }
        
        [DispId(0)]
        string ToString();
        
        [DispId(1610743814)]
        int ElemIndex { get; }
    }
    
    [Guid("F42AC749-CD1A-4ab8-B196-93793CD11E40")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _ArrayElemOutOfRangeException
    {
        [DispId(1610743812)]
        string Message { get; }
        
        [DispId(0)]
        string ToString();
        
        /// <summary>
        /// RangeArray is an untyped ArrayList; nothing in the signature fixes what its elements
        /// are, so readers must check each element's type.
        /// </summary>
        [DispId(1610743814)]
        ArrayList RangeArray { get; }
        
        [DispId(1610743816)]
        int ElemIndex { get; }
    }
    
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("36040023-01C0-470d-88CC-545770FE3F08")]
    public interface _CommFailedException
    {
        [DispId(1610743812)]
        string Message { get; }
        
        [DispId(0)]
        string ToString();
    }
    
    [Guid("F952EADA-8EA9-435d-ACAB-2C5D37FE9309")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _ConfigFileException
    {
        [DispId(1610743812)]
        string Message { get; }
        
        [DispId(0)]
        string ToString();
        
        /// <summary>
        /// ValidationArgs is the System.Xml.Schema ValidationEventArgs, which carries the schema
        /// exception and severity of a validation failure. WrappedException holds a separate
        /// exception, and both can be set after construction.
        /// </summary>
        [DispId(1610743822)]
        ValidationEventArgs ValidationArgs { get; set; }
        
        [DispId(1610743824)]
        System.Exception WrappedException { get; set; }
    }
    
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("8BE0B057-74BB-4dc1-B4FD-BC61E65EFD26")]
    public interface _ConnectionException
    {
        [DispId(1610743812)]
        string Message { get; }
        
        [DispId(0)]
        string ToString();
        
        [DispId(1610743822)]
        ArrayList Exceptions { get; set; }
    }
    
    [Guid("70D1FC18-E7BC-4583-8D20-1B427CC75CB1")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _FeatureAbsentException
    {
        [DispId(1610743812)]
        string Message { get; }
        
        [DispId(0)]
        string ToString();
    }
    
    [Guid("BAA4F6AB-D30D-4322-A7FD-9EB4CE91D40E")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _InstrCmdException
    {
        [DispId(1610743812)]
        string Message { get; }
        
        [DispId(0)]
        string ToString();
        
        [DispId(1610743822)]
        ArrayList Exceptions { get; set; }
        
        /// <summary>
        /// ReceivedValues is an array of System.Array, so each slot can hold an array of any
        /// element type and rank.
        /// </summary>
        [DispId(1610743824)]
        System.Array[] ReceivedValues { get; set; }
    }
    
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("4F5BB6EF-068D-44d4-971B-29206A3DFED9")]
    public interface _PropOutOfRangeException
    {
        [DispId(1610743812)]
        string Message { get; }
        
        [DispId(0)]
        string ToString();
        
        [DispId(1610743822)]
        string ParamName { get; }
        
        /// <summary>
        /// ActualValue is typed object, so a value of any type crosses to COM as a VARIANT next to
        /// the read-only ParamName.
        /// </summary>
        [DispId(1610743823)]
        object ActualValue { get; }
        
        [DispId(1610743824)]
        ArrayList RangeArray { get; }
    }
    
    [Guid("C7BDB3A0-636D-4561-94FF-4A395440E8D6")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _MiroriaException
    {
        [DispId(1610743812)]
        string Message { get; }
        
        [DispId(0)]
        string ToString();
    }
    
    [Guid("9F07083A-8B53-4405-94F0-12511B4C64F5")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _MiroriaGroupException
    {
        [DispId(1610743812)]
        string Message { get; }
        
        [DispId(0)]
        string ToString();
        
        /// <summary>
        /// IndexerName renames the indexer from the default Item to GroupException, which is the
        /// name COM and other .NET languages see. The indexer has a setter, so entries can be
        /// replaced, and NumUnits is a separate read-only count.
        /// </summary>
        [IndexerName("GroupException")]
        [DispId(1610743822)]
        System.Exception this[int index] { get; set; }
        
        [DispId(1610743824)]
        int NumUnits { get; }
    }
}
