/*
 * Declares the contract of a UTF-7 encoding type as abstract, attribute-tagged members with no
 * implementation, so every concrete subclass must provide all of them. Unlike the other three
 * encoding types in this folder, it declares no GetPreamble member. The two constructors are
 * empty, and the class holds no fields.
 */
namespace Contracts.System.Text
{
    // Summary:
    //     Encodes Unicode characters using the UTF-7 encoding.
    [global::System.Diagnostics.Effects.StrictAttribute]
    public abstract class UTF7Encoding
    {
        [global::System.Diagnostics.Effects.ReadableAttribute]
        public abstract override bool Equals([global::System.Diagnostics.Effects.ImmutableAttribute] object value);

        /// <summary>
        /// Tagged Immutable here, where UTF32Encoding, UTF8Encoding and UnicodeEncoding tag their
        /// GetHashCode Readable.
        /// </summary>
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        public abstract override int GetHashCode();

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetByteCount([global::System.Diagnostics.Effects.ImmutableAttribute] char[] chars, int index, int count);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetByteCount(string s);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetBytes(string s, int charIndex, int charCount, [global::System.Diagnostics.Effects.WritableAttribute] byte[] bytes, int byteIndex);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetBytes([global::System.Diagnostics.Effects.ImmutableAttribute] char[] chars, int charIndex, int charCount, [global::System.Diagnostics.Effects.WritableAttribute] byte[] bytes, int byteIndex);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetCharCount([global::System.Diagnostics.Effects.ImmutableAttribute] byte[] bytes, int index, int count);

        /// <summary>
        /// The roles reverse from GetBytes: the byte array is the Immutable source and the char
        /// array the Writable destination.
        /// </summary>
        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetChars([global::System.Diagnostics.Effects.ImmutableAttribute] byte[] bytes, int byteIndex, int byteCount, [global::System.Diagnostics.Effects.WritableAttribute] char[] chars, int charIndex);

        [global::System.Diagnostics.Effects.WritableAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract string GetString([global::System.Diagnostics.Effects.ImmutableAttribute] byte[] bytes, int index, int count);

        [global::System.Diagnostics.Effects.StrictAttribute]
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract global::System.Text.Decoder GetDecoder();

        [global::System.Diagnostics.Effects.StrictAttribute]
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract global::System.Text.Encoder GetEncoder();

        /// <summary>
        /// GetMaxByteCount and GetMaxCharCount take only a count and no arrays, and carry Strict
        /// and Immutable rather than Writable.
        /// </summary>
        [global::System.Diagnostics.Effects.StrictAttribute]
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        public abstract int GetMaxByteCount(int charCount);

        [global::System.Diagnostics.Effects.StrictAttribute]
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        public abstract int GetMaxCharCount(int byteCount);

        public UTF7Encoding()
        {
        }

        /// <summary>
        /// allowOptionals is accepted but not stored, since the body is empty and there is no field
        /// to hold it.
        /// </summary>
        public UTF7Encoding(bool allowOptionals)
        {
        }
    }
}
