/*
 * Declares the contract of a Unicode encoding type as abstract members tagged with effect
 * attributes, with no bodies to run. Every conversion, sizing, preamble and equality member must
 * be implemented by a concrete subclass before instances can be built. The class keeps no fields,
 * and its three constructors ignore their bigEndian, byteOrderMark and throwOnInvalidBytes
 * arguments.
 */
namespace Contracts.System.Text
{
    // Summary:
    //     Represents a Unicode character encoding.
    [global::System.Diagnostics.Effects.StrictAttribute]
    public abstract class UnicodeEncoding
    {
        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetByteCount([global::System.Diagnostics.Effects.ImmutableAttribute] char[] chars, int index, int count);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetByteCount(string s);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetBytes(string s, int charIndex, int charCount, [global::System.Diagnostics.Effects.WritableAttribute] byte[] bytes, int byteIndex);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetBytes([global::System.Diagnostics.Effects.ImmutableAttribute] char[] chars, int charIndex, int charCount, [global::System.Diagnostics.Effects.WritableAttribute] byte[] bytes, int byteIndex);

        /// <summary>
        /// The byte array is the Immutable input, and the method is tagged Writable like the other
        /// conversion members.
        /// </summary>
        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetCharCount([global::System.Diagnostics.Effects.ImmutableAttribute] byte[] bytes, int index, int count);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetChars([global::System.Diagnostics.Effects.ImmutableAttribute] byte[] bytes, int byteIndex, int byteCount, [global::System.Diagnostics.Effects.WritableAttribute] char[] chars, int charIndex);

        [global::System.Diagnostics.Effects.WritableAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract string GetString([global::System.Diagnostics.Effects.ImmutableAttribute] byte[] bytes, int index, int count);

        /// <summary>
        /// GetEncoder is declared before GetDecoder here, the reverse of the other encoding types;
        /// member order has no effect on callers or subclasses.
        /// </summary>
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        [global::System.Diagnostics.Effects.StrictAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract global::System.Text.Encoder GetEncoder();

        [global::System.Diagnostics.Effects.ImmutableAttribute]
        [global::System.Diagnostics.Effects.StrictAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract global::System.Text.Decoder GetDecoder();

        /// <summary>
        /// The method is tagged Readable while the returned array is tagged Writable.
        /// </summary>
        [global::System.Diagnostics.Effects.ReadableAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract byte[] GetPreamble();

        /// <summary>
        /// Declared with Immutable before Strict, but the tags match those on GetMaxCharCount; only
        /// their listed order differs.
        /// </summary>
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        [global::System.Diagnostics.Effects.StrictAttribute]
        public abstract int GetMaxByteCount(int charCount);

        [global::System.Diagnostics.Effects.StrictAttribute]
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        public abstract int GetMaxCharCount(int byteCount);

        [global::System.Diagnostics.Effects.ReadableAttribute]
        public abstract override bool Equals([global::System.Diagnostics.Effects.ImmutableAttribute] object value);

        [global::System.Diagnostics.Effects.ReadableAttribute]
        public abstract override int GetHashCode();

        public UnicodeEncoding()
        {
        }

        /// <summary>
        /// An abstract class constructor runs only through a subclass's base(...) call, and these
        /// flags are not kept.
        /// </summary>
        public UnicodeEncoding(bool bigEndian, bool byteOrderMark)
        {
        }

        public UnicodeEncoding(bool bigEndian, bool byteOrderMark, bool throwOnInvalidBytes)
        {
        }
    }
}
