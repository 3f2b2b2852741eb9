// Stand-in for the Lorvelio.CLExchangeIF library (outside code). The lathe data API imports the
// namespace; nothing in it is called yet.
namespace Lorvelio.CLExchangeIF
{
	public static class CLExchange
	{
	}
}
