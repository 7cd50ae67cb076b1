using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using System.Text;

namespace FileTransferCommon
{
    /// <summary>
    /// Base of every request: the common header and the conversion of the [PropertyConversion]
    /// fields of the derived class.
    /// </summary>
    /// <remarks>
    /// Structure of the common header (FileTransfer.RequestHeaderLength = 80 bytes):
    /// Offset Length  Name       Description
    ///      0  4      Command    Id of the command (0 = StartUpload, 1 = UploadBlock, ...)
    ///      4  8      Timestamp  Request time in server ticks (FileTransfer.getRequestTimestamp)
    ///     12 48      User       Name of the user (UTF-8, padded with zeros)
    ///     60 20      Signature  HMAC-SHA1 of the whole packet (signature zeroed) with the
    ///                           user's SignatureKey; zeros when there is no key
    /// The parameters follow the header.
    /// </remarks>
    public class CommonRequestParameters
    {
        public const int UserLength = 48;
        public const int SignatureOffset = 60;
        public const int SignatureLength = 20;

        public int command;
        public long timestamp;
        public string user = "";
        public byte[] signature = new byte[SignatureLength];

        /// <summary>
        /// Creates parameters to be filled by parseByteArray, e.g. on the server.
        /// </summary>
        public CommonRequestParameters()
        {
        }

        /// <summary>
        /// Creates parameters of the given command (for sending the request).
        /// </summary>
        public CommonRequestParameters(int command)
        {
            this.command = command;
        }

        /// <summary>
        /// Reads the header and then the parameters of the derived class from a packet.
        /// </summary>
        public void parseByteArray(byte[] data)
        {
            BinaryReader reader = new BinaryReader(new MemoryStream(data));
            command = reader.ReadInt32();
            timestamp = reader.ReadInt64();
            user = Encoding.UTF8.GetString(reader.ReadBytes(UserLength)).TrimEnd('\0');
            signature = reader.ReadBytes(SignatureLength);
            PacketConversion.readFields(this, reader);
        }

        /// <summary>
        /// Makes the packet: header (signed with signatureKey, if given) and parameters.
        /// </summary>
        public byte[] toByteArray(string user, long timestamp, byte[] signatureKey)
        {
            this.user = user;
            this.timestamp = timestamp;
            MemoryStream stream = new MemoryStream();
            BinaryWriter writer = new BinaryWriter(stream);
            writer.Write(command);
            writer.Write(timestamp);
            byte[] name = new byte[UserLength];
            byte[] userBytes = Encoding.UTF8.GetBytes(user ?? "");
            Array.Copy(userBytes, name, Math.Min(userBytes.Length, UserLength));
            writer.Write(name);
            writer.Write(new byte[SignatureLength]);
            PacketConversion.writeFields(this, writer);
            writer.Flush();
            byte[] data = stream.ToArray();

            signature = sign(data, signatureKey);
            Array.Copy(signature, 0, data, SignatureOffset, SignatureLength);
            return data;
        }

        /// <summary>
        /// Checks the signature of a received packet against the user's key.
        /// </summary>
        public static bool checkSignature(byte[] data, byte[] signatureKey)
        {
            byte[] unsigned = (byte[])data.Clone();
            Array.Clear(unsigned, SignatureOffset, SignatureLength);
            byte[] expected = sign(unsigned, signatureKey);
            for (int i = 0; i < SignatureLength; i++)
            {
                if (data[SignatureOffset + i] != expected[i])
                    return false;
            }
            return true;
        }

        private static byte[] sign(byte[] data, byte[] signatureKey)
        {
            if (signatureKey == null || signatureKey.Length == 0)
                return new byte[SignatureLength];
            using (HMACSHA1 hmac = new HMACSHA1(signatureKey))
            {
                return hmac.ComputeHash(data);
            }
        }
    }

    /// <summary>
    /// Base of every response: the common header and the conversion of the [PropertyConversion]
    /// fields of the derived class.
    /// </summary>
    /// <remarks>
    /// Structure of the common header (FileTransfer.ResponseHeaderLength = 4 bytes):
    /// Offset Length  Name       Description
    ///      0  4      ErrorCode  0 = OK, else a FileTransferException.ErrorCodes value; an error
    ///                           response has no parameters
    /// </remarks>
    public class CommonResponseParameters
    {
        public int errorCode;

        public CommonResponseParameters()
        {
        }

        /// <summary>
        /// Creates an error response.
        /// </summary>
        public CommonResponseParameters(FileTransferException.ErrorCodes error)
        {
            errorCode = (int)error;
        }

        public void parseByteArray(byte[] data)
        {
            BinaryReader reader = new BinaryReader(new MemoryStream(data));
            errorCode = reader.ReadInt32();
            if (errorCode == 0)
                PacketConversion.readFields(this, reader);
        }

        public byte[] toByteArray()
        {
            MemoryStream stream = new MemoryStream();
            BinaryWriter writer = new BinaryWriter(stream);
            writer.Write(errorCode);
            if (errorCode == 0)
                PacketConversion.writeFields(this, writer);
            writer.Flush();
            return stream.ToArray();
        }
    }

    /// <summary>
    /// Converts the [PropertyConversion] fields in declaration order (little-endian, strings in
    /// UTF-8). A string or array writes its length first (WriteLength); when reading, it takes
    /// its length from the int field just before it, which is marked PropertyConversion(false)
    /// and so is only read, never written. A field with a fixed Length has exactly that many
    /// bytes.
    /// </summary>
    static class PacketConversion
    {
        private static FieldInfo[] fieldsOf(object parameters)
        {
            return parameters.GetType().GetFields(BindingFlags.Public | BindingFlags.Instance)
                .Where(f => f.IsDefined(typeof(PropertyConversion), false))
                .OrderBy(f => f.MetadataToken).ToArray();
        }

        private static PropertyConversion conversionOf(FieldInfo field)
        {
            return (PropertyConversion)field.GetCustomAttributes(typeof(PropertyConversion), false)[0];
        }

        public static void writeFields(object parameters, BinaryWriter writer)
        {
            foreach (FieldInfo field in fieldsOf(parameters))
            {
                PropertyConversion conversion = conversionOf(field);
                if (!conversion.Write)
                    continue;
                object value = field.GetValue(parameters);
                if (field.FieldType == typeof(int))
                {
                    writer.Write((int)value);
                }
                else if (field.FieldType == typeof(long))
                {
                    writer.Write((long)value);
                }
                else if (field.FieldType == typeof(int[]))
                {
                    int[] values = (int[])value ?? new int[0];
                    if (conversion.WriteLength)
                        writer.Write(values.Length);
                    foreach (int v in values)
                        writer.Write(v);
                }
                else
                {
                    byte[] bytes = field.FieldType == typeof(string)
                        ? Encoding.UTF8.GetBytes((string)value ?? "")
                        : (byte[])value ?? new byte[0];
                    if (conversion.Length > 0)
                        Array.Resize(ref bytes, conversion.Length);
                    if (conversion.WriteLength)
                        writer.Write(bytes.Length);
                    writer.Write(bytes);
                }
            }
        }

        public static void readFields(object parameters, BinaryReader reader)
        {
            int length = 0;
            foreach (FieldInfo field in fieldsOf(parameters))
            {
                PropertyConversion conversion = conversionOf(field);
                if (!conversion.Read)
                    continue;
                int count = conversion.Length > 0 ? conversion.Length : length;
                if (field.FieldType == typeof(int))
                {
                    length = reader.ReadInt32();
                    field.SetValue(parameters, length);
                }
                else if (field.FieldType == typeof(long))
                {
                    field.SetValue(parameters, reader.ReadInt64());
                }
                else if (field.FieldType == typeof(int[]))
                {
                    int[] values = new int[count];
                    for (int i = 0; i < count; i++)
                        values[i] = reader.ReadInt32();
                    field.SetValue(parameters, values);
                }
                else if (field.FieldType == typeof(string))
                {
                    field.SetValue(parameters, Encoding.UTF8.GetString(reader.ReadBytes(count)));
                }
                else
                {
                    field.SetValue(parameters, reader.ReadBytes(count));
                }
            }
        }
    }
}
