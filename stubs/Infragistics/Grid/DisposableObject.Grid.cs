// Stand-in members of the control suite's DisposableObject (Infragistics.Shared) that the grid (part 014) uses.
using System;
using System.Runtime.Serialization;

namespace Infragistics.Shared
{
    public abstract partial class DisposableObject
    {
        /// <summary>Whether the type's assembly is signed with the same public key as this assembly.</summary>
        public static bool HasSamePublicKey(Type type)
        {
            byte[] mine = typeof(DisposableObject).Assembly.GetName().GetPublicKey() ?? new byte[0];
            byte[] theirs = type.Assembly.GetName().GetPublicKey() ?? new byte[0];
            if (mine.Length != theirs.Length)
                return false;
            for (int i = 0; i < mine.Length; i++)
                if (mine[i] != theirs[i])
                    return false;
            return true;
        }
    }

    public abstract partial class DisposableObject
    {
        /// <summary>A copy of the object made by serializing it and reading it back, with the binder choosing the types.</summary>
        public static object CloneSerializableObject(ISerializable source, SerializationBinder binder)
        {
            if (source == null)
                return null;
            System.Runtime.Serialization.Formatters.Binary.BinaryFormatter formatter = new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter();
            formatter.Binder = binder;
            using (System.IO.MemoryStream stream = new System.IO.MemoryStream())
            {
                formatter.Serialize(stream, source);
                stream.Position = 0;
                return formatter.Deserialize(stream);
            }
        }
    }
}
