// Replacement for Prism (not Prism): the event aggregator that a view model is handed. The project calls none of its members.
namespace Prism.Events;

public interface IEventAggregator
{
}
