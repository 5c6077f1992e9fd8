/*
 * Declares the shape of a UTF-8 encoding type as abstract members tagged with
 * System.Diagnostics.Effects attributes, without any implementation. Conversion members in both
 * directions, sizing members, GetPreamble, and the Equals and GetHashCode overrides all must be
 * supplied by a concrete subclass. The class has no fields, and its constructors discard their
 * flags.
 */
namespace Contracts.System.Text 
{
    // Summary:
    //     Represents a UTF-8 encoding of Unicode characters.
    [global::System.Diagnostics.Effects.StrictAttribute]
    public abstract class UTF8Encoding
    {
        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetByteCount([global::System.Diagnostics.Effects.ImmutableAttribute] char[] chars, int index, int count);

        /// <summary>
        /// This string overload names its argument chars, whereas the same overload in the other
        /// encoding types here uses s; a caller passing it by name must write chars:.
        /// </summary>
        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetByteCount(string chars);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetBytes(string s, int charIndex, int charCount, [global::System.Diagnostics.Effects.WritableAttribute] byte[] bytes, int byteIndex);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetBytes([global::System.Diagnostics.Effects.ImmutableAttribute] char[] chars, int charIndex, int charCount, [global::System.Diagnostics.Effects.WritableAttribute] byte[] bytes, int byteIndex);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetCharCount([global::System.Diagnostics.Effects.ImmutableAttribute] byte[] bytes, int index, int count);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetChars([global::System.Diagnostics.Effects.ImmutableAttribute] byte[] bytes, int byteIndex, int byteCount, [global::System.Diagnostics.Effects.WritableAttribute] char[] chars, int charIndex);

        [global::System.Diagnostics.Effects.WritableAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract string GetString([global::System.Diagnostics.Effects.ImmutableAttribute] byte[] bytes, int index, int count);

        [global::System.Diagnostics.Effects.StrictAttribute]
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract global::System.Text.Decoder GetDecoder();

        /// <summary>
        /// Immutable and Strict are listed in the opposite order from GetDecoder; C# gives
        /// attribute order no meaning, so both carry the same tags.
        /// </summary>
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        [global::System.Diagnostics.Effects.StrictAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract global::System.Text.Encoder GetEncoder();

        [global::System.Diagnostics.Effects.ImmutableAttribute]
        [global::System.Diagnostics.Effects.StrictAttribute]
        public abstract int GetMaxByteCount(int charCount);

        [global::System.Diagnostics.Effects.StrictAttribute]
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        public abstract int GetMaxCharCount(int byteCount);

        /// <summary>
        /// The method is tagged Readable while the returned array is tagged Writable.
        /// </summary>
        [global::System.Diagnostics.Effects.ReadableAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract byte[] GetPreamble();

        [global::System.Diagnostics.Effects.ReadableAttribute]
        public abstract override bool Equals([global::System.Diagnostics.Effects.ImmutableAttribute] object value);

        [global::System.Diagnostics.Effects.ReadableAttribute]
        public abstract override int GetHashCode();

        public UTF8Encoding()
        {
        }

        public UTF8Encoding(bool encoderShouldEmitUTF8Identifier)
        {
        }

        /// <summary>
        /// Both flags are ignored by this empty body; any behavior they imply would have to live in
        /// a subclass.
        /// </summary>
        public UTF8Encoding(bool encoderShouldEmitUTF8Identifier, bool throwOnInvalidBytes)
        {
        }
    }
}
