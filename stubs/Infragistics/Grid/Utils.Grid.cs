// Stand-in members of the control suite's Utils (Infragistics.Shared.Serialization) that the grid (part 014) uses.
using System;
using System.ComponentModel;
using System.Runtime.Serialization;

namespace Infragistics.Shared.Serialization
{
    public static partial class Utils
    {
        public static void SerializeProperty(SerializationInfo info, string name, object value)
        {
            info.AddValue(name, value);
        }

        /// <summary>Writes a value of any type together with its type.</summary>
        public static void SerializeObjectProperty(SerializationInfo info, string name, object value)
        {
            info.AddValue(name, value, value == null ? typeof(object) : value.GetType());
        }

        /// <summary>The entry's value as <paramref name="type"/>, or <paramref name="defaultValue"/> when it cannot be converted.</summary>
        public static object DeserializeProperty(SerializationEntry entry, Type type, object defaultValue)
        {
            object value = entry.Value;
            if (value == null || type.IsInstanceOfType(value))
                return value ?? defaultValue;
            try
            {
                if (type.IsEnum)
                    return value is string ? Enum.Parse(type, (string)value) : Enum.ToObject(type, value);
                TypeConverter converter = TypeDescriptor.GetConverter(type);
                if (value is string && converter.CanConvertFrom(typeof(string)))
                    return converter.ConvertFromInvariantString((string)value);
                return Convert.ChangeType(value, type, System.Globalization.CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
                return defaultValue;
            }
        }

        /// <summary>Whether the value can be written with the binary formatter.</summary>
        public static bool IsSafelySerializable(object value)
        {
            return value == null || value.GetType().IsSerializable;
        }

        public static object DeserializeObjectProperty(SerializationEntry entry)
        {
            return entry.Value;
        }
    }
}
