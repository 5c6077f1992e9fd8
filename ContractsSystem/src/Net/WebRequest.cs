/*
 * Abstract request and response base types, each constructible only by subclasses through
 * protected constructors.
 */
namespace Contracts.System.Net {
    [global::System.Diagnostics.Effects.Strict]
    abstract class WebRequest
    {
        protected WebRequest() { }
    }
    [global::System.Diagnostics.Effects.Strict]
    abstract class WebResponse
    {
        protected WebResponse() { }
    }
}
