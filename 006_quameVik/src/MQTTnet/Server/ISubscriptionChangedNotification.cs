/*
 * Receives the session and its topic list each time subscriptions are added or removed.
 */
using System.Collections.Generic;

namespace MQTTnet.Server;

public interface ISubscriptionChangedNotification
{
	void OnSubscriptionsAdded(MqttSession clientSession, List<string> subscriptionsTopics);

	void OnSubscriptionsRemoved(MqttSession clientSession, List<string> subscriptionTopics);
}
