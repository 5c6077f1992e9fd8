/*
 * Declares the shape of a UTF-32 encoding type as abstract members with no bodies, each tagged
 * with attributes from System.Diagnostics.Effects on the method, its parameters or its return
 * value. There is no state and no logic: the class has no fields, and its three constructors have
 * empty bodies, so their flag arguments are dropped. A concrete subclass must supply every member,
 * including Equals and GetHashCode, before any instance can exist.
 */
namespace Contracts.System.Text
{
    // Summary:
    //     Represents a UTF-32 encoding of Unicode characters.
    [global::System.Diagnostics.Effects.StrictAttribute]
    public abstract class UTF32Encoding
    {
        /// <summary>
        /// The char[] source is tagged Immutable while the method itself is tagged Writable; the
        /// string overload below carries no tag on its argument.
        /// </summary>
        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetByteCount([global::System.Diagnostics.Effects.ImmutableAttribute] char[] chars, int index, int count);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetByteCount(string s);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetBytes(string s, int charIndex, int charCount, [global::System.Diagnostics.Effects.WritableAttribute] byte[] bytes, int byteIndex);

        /// <summary>
        /// Unlike the string overload above, this overload tags its source array Immutable; both
        /// tag only the destination byte array Writable.
        /// </summary>
        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetBytes([global::System.Diagnostics.Effects.ImmutableAttribute] char[] chars, int charIndex, int charCount, [global::System.Diagnostics.Effects.WritableAttribute] byte[] bytes, int byteIndex);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetCharCount([global::System.Diagnostics.Effects.ImmutableAttribute] byte[] bytes, int index, int count);

        [global::System.Diagnostics.Effects.WritableAttribute]
        public abstract int GetChars([global::System.Diagnostics.Effects.ImmutableAttribute] byte[] bytes, int byteIndex, int byteCount, [global::System.Diagnostics.Effects.WritableAttribute] char[] chars, int charIndex);

        [global::System.Diagnostics.Effects.WritableAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract string GetString([global::System.Diagnostics.Effects.ImmutableAttribute] byte[] bytes, int index, int count);

        /// <summary>
        /// The global:: prefix matters: inside Contracts.System.Text, a bare System.Text.Decoder
        /// would be looked up under Contracts.System first and would not reach the framework type.
        /// </summary>
        [global::System.Diagnostics.Effects.StrictAttribute]
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract global::System.Text.Decoder GetDecoder();

        [global::System.Diagnostics.Effects.StrictAttribute]
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract global::System.Text.Encoder GetEncoder();

        [global::System.Diagnostics.Effects.StrictAttribute]
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        public abstract int GetMaxByteCount(int charCount);

        [global::System.Diagnostics.Effects.StrictAttribute]
        [global::System.Diagnostics.Effects.ImmutableAttribute]
        public abstract int GetMaxCharCount(int byteCount);

        [global::System.Diagnostics.Effects.ReadableAttribute]
        [return: global::System.Diagnostics.Effects.WritableAttribute]
        public abstract byte[] GetPreamble();

        /// <summary>
        /// Declared abstract override, so a concrete subclass cannot fall back to object's
        /// reference equality and must implement both this and GetHashCode.
        /// </summary>
        [global::System.Diagnostics.Effects.ReadableAttribute]
        public abstract override bool Equals([global::System.Diagnostics.Effects.ImmutableAttribute] object value);

        [global::System.Diagnostics.Effects.ReadableAttribute]
        public abstract override int GetHashCode();

        public UTF32Encoding()
        {
        }

        /// <summary>
        /// Because the class is abstract, these constructors run only through a subclass's
        /// base(...) call, and neither flag is kept.
        /// </summary>
        public UTF32Encoding(bool bigEndian, bool byteOrderMark)
        {
        }

        public UTF32Encoding(bool bigEndian, bool byteOrderMark, bool throwOnInvalidCharacters)
        {
        }
    }
}
