/*
 * Requires implementers to declare a ToString that returns their string form.
 */
namespace TWO.StringEnumeration {
	public interface IStringEnumeration {
		string ToString();
	}
}
