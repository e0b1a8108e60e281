/// <summary>
/// Keeps a queue where each item falls into one of 4096 buckets by the base-2 logarithm of its
/// priority, at half-power-of-two resolution. Non-empty buckets are linked from topBucket downward
/// through nextBucket. Dequeue always takes from the highest-numbered bucket, which holds the
/// smallest priorities. Within a bucket, items leave first in, first out, and priorities inside one
/// bucket width are not ordered.
/// </summary>
sealed class BucketQueue {
    private QueueItem[] heads;
    private QueueItem[] tails;
    private int[] nextBucket;
    private int topBucket;
    private int count;

    /// <summary>Constructor</summary>
    public BucketQueue() {
        heads = new QueueItem[4096];
        tails = new QueueItem[4096];
        nextBucket = new int[4096];
        topBucket = -1;
        count = 0;
    }

    public int GetCount() {
        return count;
    }

    public void Enqueue(QueueItem item) {
        count++;
        double ratio;
        bool atLeastOne;
        if (item.Priority >= 1d) {
            ratio = item.Priority;
            atLeastOne = true;
        }
        else {
            ratio = 1d / item.Priority;
            atLeastOne = false;
        }
        int exponent = 0;
        // This divides ratio by powers of two until it is at most 2. The step doubles while the
        // squared factor would still leave ratio above 1, so very large ratios shrink in a few
        // rounds. Exponent counts the halvings.
        while (ratio > 2d) {
            int step = 1;
            double factor = 0.5;
            for (; ratio * factor * factor > 1d; factor *= factor)
                step *= 2;
            exponent += step;
            ratio *= factor;
        }
        // The exponent is doubled and gets 1 more when the remainder is above the square root of
        // 2, which gives half-power steps; the result is capped at 2047. For example, priority
        // 0.25 gives ratio 4, exponent 1, remainder 2, so 2*1+1=3 and bucket 2048+3=2051. Priority
        // 4 lands in bucket 2047-3=2044, so 0.25 is dequeued first.
        exponent = System.Math.Min(2 * exponent + (ratio > 1.4142135623730951 ? 1 : 0), 2047);
        int bucket = atLeastOne ? 2047 - exponent : 2048 + exponent;
        if (heads[bucket] == null) {
            // A new bucket above the current top becomes the top and links down to the old one.
            // Otherwise it is spliced in below the nearest non-empty bucket above it.
            if (bucket > topBucket) {
                nextBucket[bucket] = topBucket;
                topBucket = bucket;
            }
            else {
                int above = bucket + 1;
                while (heads[above] == null)
                    above++;
                nextBucket[bucket] = nextBucket[above];
                nextBucket[above] = bucket;
            }
            heads[bucket] = item;
        }
        else {
            // Appending at the tail keeps items in the same bucket first in, first out.
            tails[bucket].Next = item;
        }
        tails[bucket] = item;
        item.Next = null;
    }

    public void Enqueue(ref PriorityKey key, double priority, QueueNode owner, QueueNode from, QueueNode to) {
        var item = new QueueItem();
        item.Key = key;
        item.Priority = priority;
        item.Owner = owner;
        item.From = from;
        item.To = to;
        Enqueue(item);
    }

    /// <summary>
    /// An empty queue returns null and leaves count untouched.
    /// </summary>
    public QueueItem Dequeue() {
        if (topBucket < 0)
            return null;
        count--;
        QueueItem item = heads[topBucket];
        heads[topBucket] = item.Next;
        // Taking the bucket's last item empties it, so the top moves to the next lower non-empty
        // bucket.
        if (ReferenceEquals(item, tails[topBucket]))
            topBucket = nextBucket[topBucket];
        return item;
    }
}
